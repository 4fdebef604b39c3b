Option Strict Off
Option Explicit On
Imports Inventor
Imports System.Runtime.InteropServices

Namespace drareLia
<ProgIdAttribute("drareLia.StandardAddInServer"), _
 GuidAttribute("551f2c9e-3798-447e-9d62-ac6c5a78b637")> _
Partial Public Class StandardAddInServer
	Implements Inventor.ApplicationAddInServer

#Region "Declarations and Constructor and Destructor"

	' Inventor application object.
	Private m_inventorApplication As Inventor.Application
	
	Private WithEvents m_appEvents As ApplicationEvents
	
	Const strAddInGuid As String = "551f2c9e-3798-447e-9d62-ac6c5a78b637"
   
    Dim mIptButtonDef As Inventor.ButtonDefinition
	
	Public Shared m_MyForm As Form1

    Sub New()
        MyBase.New()
    End Sub
#End Region

	Private Sub miptButtonDef_OnExecute(ByVal Context As Inventor.NameValueMap)
		' Shut down any open commands by termating active command
		' This also terminates our command
		m_inventorApplication.CommandManager.StopActiveCommand()
		
		' Each click creates a new form and replaces the shared reference. An earlier form stays
		' open.
		m_MyForm = New Form1
		m_MyForm.Show()
	End Sub
	
	Public Sub Deactivate() Implements Inventor.ApplicationAddInServer.Deactivate
		' This method is called by Inventor when the AddIn is unloaded.
		' The AddIn will be unloaded either manually by the user or
		' when the Inventor session is terminated
		
		Try
			'Try to disable the button definition.
			'Because of the OnExecute handlers, we might have to release the objects anyway. So, continue on error.
			Try
				' Disable the command (if the button is still around, nothing happens on clicking it)
				mIptButtonDef.Enabled = False
				' Release the button definition object.
				mIptButtonDef = Nothing
			Catch
				' OK, this cleanup failed, but continue anyway
			End Try
			
			'Release objects once the add-in is unloaded.
			'Note:	Do not call Marshal.ReleaseComObject() to release objects you do not own
			'		such as the Inventor application object!
			m_inventorApplication = Nothing
			' Setting the event source to Nothing detaches the WithEvents handler, so that is done
			' before its wrapper is released.
			Dim appEvents As ApplicationEvents = m_appEvents
			m_appEvents = Nothing
			System.Runtime.InteropServices.Marshal.ReleaseComObject(appEvents)
			
			' Forces the remaining COM wrappers to be finalized now, rather than after Inventor
			' has shut down.
			GC.Collect()
			GC.WaitForPendingFinalizers()
			
		Catch
			'Intentionally generate no error message
		End Try
	End Sub
	
	Public ReadOnly Property Automation() As Object Implements Inventor.ApplicationAddInServer.Automation
		Get
			' This property is provided to allow the AddIn to expose an API
			' of its own to other programs. Typically, this  would be done by
			' implementing the AddIn's API interface in a class and returning
			' that class object through this property.
			
			Return Nothing
		End Get
	End Property
	
	Public Sub ExecuteCommand(ByVal commandID As Integer) Implements Inventor.ApplicationAddInServer.ExecuteCommand
	End Sub
	
    Dim f_autoSave As String


	''' <summary>
	''' Inventor raises this event both before and after a save. The parameters are written only on
	''' the before pass, so they are stored in the file being saved. Non-part documents throw at the
	''' late-bound ComponentDefinition call, and the empty Catch turns that into a silent skip.
	''' </summary>
	Private Sub m_appEvents_OnSaveDocument(ByVal DocumentObject As Inventor._Document, ByVal BeforeOrAfter As Inventor.EventTimingEnum, ByVal Context As Inventor.NameValueMap, ByRef HandlingCode As Inventor.HandlingCodeEnum) Handles m_appEvents.OnSaveDocument
		Try
			'Sheet metal parts only
			If CObj(DocumentObject).ComponentDefinition.Type = Inventor.ObjectTypeEnum.kSheetMetalComponentDefinitionObject Then
                ' The setting is read on every save, so a change made in the settings window
                ' applies without reloading the add-in. Only the exact string "True" turns
                ' auto-save on.
                f_autoSave = Reg_R("autoSave", "False")
				
				If BeforeOrAfter = EventTimingEnum.kBefore And f_autoSave = "True" Then
					GetExtents(DocumentObject)
					SetParams(DocumentObject)
				End If
				
			End If
			
		Catch
		End Try
	End Sub
	
End Class
End Namespace
