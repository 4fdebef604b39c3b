Option Strict Off
Option Explicit On

Namespace drareLia
Partial Public Class StandardAddInServer

	Public Sub Activate(ByVal addInSiteObject As Inventor.ApplicationAddInSite, ByVal firstTime As Boolean) Implements Inventor.ApplicationAddInServer.Activate
		' This method is called by Inventor when it loads the AddIn.
		' The AddInSiteObject provides access to the Inventor Application object.
		' The FirstTime flag indicates if the AddIn is loaded for the first time.
		m_inventorApplication = addInSiteObject.Application

		' An add-in older than the running Inventor sets up nothing; VerCheck has told the user.
		If Not VerCheck() Then
			Exit Sub
		End If

		m_appEvents = m_inventorApplication.ApplicationEvents

		mIptButtonDef = m_inventorApplication.CommandManager.ControlDefinitions.AddButtonDefinition("Flat Pattern Extents", "drareLia.FlatPatternExtents", Inventor.CommandTypesEnum.kNonShapeEditCmdType, "{" & strAddInGuid & "}", "Writes the flat pattern's length, width and area into user parameters", "Flat Pattern Extents to Parameters")
		AddHandler mIptButtonDef.OnExecute, AddressOf miptButtonDef_OnExecute

		If firstTime Then
			' The command goes on a panel of its own on the Sheet Metal tab of the Part ribbon.
			Dim oPanel As Inventor.RibbonPanel
			oPanel = m_inventorApplication.UserInterfaceManager.Ribbons.Item("Part").RibbonTabs.Item("id_TabSheetMetal").RibbonPanels.Add("Flat Pattern Extents", "drareLia.FlatPatternExtentsPanel", "{" & strAddInGuid & "}")
			oPanel.CommandControls.AddButton(mIptButtonDef, True)
		End If
	End Sub

End Class
End Namespace
