' Stand-in for Autodesk Inventor's API: only the members that the add-in calls, under the real
' API's names and signatures. Lengths are held in database units (cm); a part is a plain text file.

Public Interface ApplicationAddInServer
    Sub Activate(ByVal AddInSiteObject As ApplicationAddInSite, ByVal FirstTime As Boolean)
    Sub Deactivate()
    Sub ExecuteCommand(ByVal CommandID As Integer)
    ReadOnly Property Automation As Object
End Interface

Public Class ApplicationAddInSite
    Public ReadOnly Property Application As Application

    Friend Sub New(ByVal app As Application)
        Application = app
    End Sub
End Class

Public Class Application
    Public ReadOnly Property ApplicationEvents As New ApplicationEvents
    Public ReadOnly Property CommandManager As New CommandManager
    Public ReadOnly Property UserInterfaceManager As New UserInterfaceManager
    Public ReadOnly Property SoftwareVersion As New SoftwareVersion
    Public ReadOnly Property ActiveEditDocument As Document
    ' The stand-in runs in the machine's user interface language.
    Public ReadOnly Property LanguageName As String = CultureInfo.CurrentUICulture.EnglishName
    Public ReadOnly Property LanguageCode As String = CultureInfo.CurrentUICulture.Name
    Public ReadOnly Property Locale As Integer = CultureInfo.CurrentUICulture.LCID

    Friend Sub New(ByVal partFile As String)
        ActiveEditDocument = New Document(partFile, ApplicationEvents)
    End Sub
End Class

Public Class SoftwareVersion
    ''' <summary>
    ''' The major version is fixed at 28 in this stub, whereas Inventor reports the major version of
    ''' the release that is running.
    ''' </summary>
    Public ReadOnly Property Major As Integer = 28
    Public ReadOnly Property ProductName As String = "Autodesk Inventor (stand-in)"
    Public ReadOnly Property DisplayName As String = "2024 (stand-in)"
    Public ReadOnly Property ServicePack As String = ""
    Public ReadOnly Property Is64BitVersion As Boolean = Environment.Is64BitProcess
End Class

Public Enum EventTimingEnum
    kBefore
    kAfter
    kAbort
End Enum

Public Enum HandlingCodeEnum
    kEventNotHandled
    kEventHandled
    kEventCanceled
End Enum

Public Class NameValueMap
End Class

Public Class ApplicationEvents
    Public Event OnSaveDocument(ByVal DocumentObject As _Document, ByVal BeforeOrAfter As EventTimingEnum, ByVal Context As NameValueMap, ByRef HandlingCode As HandlingCodeEnum)

    Friend Sub RaiseOnSaveDocument(ByVal document As _Document, ByVal timing As EventTimingEnum)
        RaiseEvent OnSaveDocument(document, timing, New NameValueMap, HandlingCodeEnum.kEventNotHandled)
    End Sub
End Class

Public Enum CommandTypesEnum
    kShapeEditCmdType
    kQueryOnlyCmdType
    kNonShapeEditCmdType
End Enum

Public Class CommandManager
    Public ReadOnly Property ControlDefinitions As New ControlDefinitions

    Public Sub StopActiveCommand()
        ' The stand-in runs no commands of its own, so there is none to stop.
    End Sub
End Class

Public Class ControlDefinitions
    Public Function AddButtonDefinition(ByVal DisplayName As String, ByVal InternalName As String, ByVal Classification As CommandTypesEnum, Optional ByVal ClientId As Object = Nothing, Optional ByVal DescriptionText As String = "", Optional ByVal ToolTipText As String = "") As ButtonDefinition
        ' This stub keeps only the display name and ignores the internal name, classification,
        ' client id, description and tooltip, whereas Inventor registers the definition under its
        ' internal name with those texts.
        Return New ButtonDefinition With {.DisplayName = DisplayName}
    End Function
End Class

Public Class ButtonDefinition
    Public Event OnExecute(ByVal Context As NameValueMap)
    Public Property Enabled As Boolean = True
    Public Property DisplayName As String

    Public Sub Execute()
        If Enabled Then RaiseEvent OnExecute(New NameValueMap)
    End Sub
End Class

Public Class UserInterfaceManager
    ' The Part ribbon with its Sheet Metal tab.
    Public ReadOnly Property Ribbons As New Dictionary(Of String, Ribbon) From {{"Part", New Ribbon}}
End Class

Public Class Ribbon
    Public ReadOnly Property RibbonTabs As New Dictionary(Of String, RibbonTab) From {{"id_TabSheetMetal", New RibbonTab}}
End Class

Public Class RibbonTab
    Public ReadOnly Property RibbonPanels As New RibbonPanels
End Class

Public Class RibbonPanels
    Inherits List(Of RibbonPanel)

    Public Overloads Function Add(ByVal DisplayName As String, ByVal InternalName As String, ByVal ClientId As String) As RibbonPanel
        ' This stub ignores the display name, internal name and client id and adds an unnamed
        ' panel, whereas Inventor creates the panel under those names.
        Add(New RibbonPanel)
        Return Me(Count - 1)
    End Function
End Class

Public Class RibbonPanel
    Public ReadOnly Property CommandControls As New CommandControls
End Class

Public Class CommandControls
    Inherits List(Of ButtonDefinition)

    Public Sub AddButton(ByVal ButtonDefinition As ButtonDefinition, Optional ByVal UseLargeIcon As Boolean = False)
        Add(ButtonDefinition)
    End Sub
End Class

Public Enum UnitsTypeEnum
    kCentimeterLengthUnits
    kMillimeterLengthUnits
    kMeterLengthUnits
    kInchLengthUnits
    kFootLengthUnits
    kDatabaseLengthUnits
End Enum

Public Class UnitsOfMeasure
    ' Indexed by UnitsTypeEnum: each unit's abbreviation and its length in cm.
    Friend Shared ReadOnly Abbreviations As String() = {"cm", "mm", "m", "in", "ft", "cm"}
    Private Shared ReadOnly Centimeters As Double() = {1, 0.1, 100, 2.54, 30.48, 1}

    Public Property LengthUnits As UnitsTypeEnum

    Public Function GetStringFromType(ByVal UnitsType As UnitsTypeEnum) As String
        Return Abbreviations(UnitsType)
    End Function

    Public Function ConvertUnits(ByVal Value As Double, ByVal InputUnitsSpecifier As Object, ByVal OutputUnitsSpecifier As Object) As Double
        ' This stub takes only UnitsTypeEnum values as specifiers and uses them as array indexes,
        ' whereas Inventor also accepts unit strings.
        Return Value * Centimeters(InputUnitsSpecifier) / Centimeters(OutputUnitsSpecifier)
    End Function
End Class

Public Enum ObjectTypeEnum
    kPartComponentDefinitionObject
    kSheetMetalComponentDefinitionObject
End Enum

Public Class PartComponentDefinition
    Public ReadOnly Property Parameters As New Parameters
    Public Property Type As ObjectTypeEnum
End Class

Public Class SheetMetalComponentDefinition
    Inherits PartComponentDefinition
    Public Property FlatPattern As FlatPattern

    Public ReadOnly Property HasFlatPattern As Boolean
        Get
            Return FlatPattern IsNot Nothing
        End Get
    End Property
End Class

Public Class FlatPattern
    Public Property Length As Double
    Public Property Width As Double
End Class

Public Class Parameters
    Public ReadOnly Property UserParameters As New UserParameters
End Class

Public Class UserParameters
    Friend ReadOnly List As New List(Of UserParameter)

    Public ReadOnly Property Count As Integer
        Get
            Return List.Count
        End Get
    End Property

    ' A name that is not there throws, as in Inventor.
    Default Public ReadOnly Property Item(ByVal Index As Object) As UserParameter
        Get
            Return List.First(Function(p) p.Name = Index)
        End Get
    End Property

    ' The expression is kept as written; the units it is given in come with it.
    Public Function AddByExpression(ByVal Name As String, ByVal Expression As String, ByVal UnitsSpecifier As Object) As UserParameter
        If List.Exists(Function(p) p.Name = Name) Then Throw New ArgumentException("A parameter named " & Name & " already exists.")
        ' This stub stores the expression without parsing or evaluating it, whereas Inventor
        ' evaluates it in the given units and rejects an expression it cannot resolve.
        List.Add(New UserParameter With {.Name = Name, .Expression = Expression})
        Return List.Last
    End Function
End Class

Public Class UserParameter
    Public Property Name As String
    Public Property Expression As String
End Class

Public MustInherit Class _Document
End Class

' A part file holds Key=Value lines: Type (SheetMetal or Part), LengthUnits (cm, mm, m, in, ft),
' FlatPatternLength and FlatPatternWidth in cm (none without a flat pattern), and a line
' "UserParameter Name = Expression" for each user parameter.
Public Class Document
    Inherits _Document
    Private ReadOnly Events As ApplicationEvents
    Public ReadOnly Property FullFileName As String
    Public ReadOnly Property UnitsOfMeasure As New UnitsOfMeasure
    Public ReadOnly Property ComponentDefinition As PartComponentDefinition

    Friend Sub New(ByVal partFile As String, ByVal applicationEvents As ApplicationEvents)
        Events = applicationEvents
        FullFileName = Path.GetFullPath(partFile)
        Dim lines = File.ReadAllLines(FullFileName).Where(Function(l) l.Contains("=")).Select(Function(l) l.Split({"="c}, 2).Select(Function(s) s.Trim).ToArray).ToList
        Dim value = Function(key As String) lines.Where(Function(l) l(0) = key).Select(Function(l) l(1)).FirstOrDefault

        UnitsOfMeasure.LengthUnits = Array.IndexOf(UnitsOfMeasure.Abbreviations, value("LengthUnits"))
        If value("Type") = "SheetMetal" Then
            ComponentDefinition = New SheetMetalComponentDefinition With {.Type = ObjectTypeEnum.kSheetMetalComponentDefinitionObject}
            If value("FlatPatternLength") IsNot Nothing Then
                CType(ComponentDefinition, SheetMetalComponentDefinition).FlatPattern = New FlatPattern With {
                    .Length = Double.Parse(value("FlatPatternLength"), CultureInfo.InvariantCulture),
                    .Width = Double.Parse(value("FlatPatternWidth"), CultureInfo.InvariantCulture)}
            End If
        Else
            ComponentDefinition = New PartComponentDefinition With {.Type = ObjectTypeEnum.kPartComponentDefinitionObject}
        End If
        For Each line In lines.Where(Function(l) l(0).StartsWith("UserParameter "))
            ComponentDefinition.Parameters.UserParameters.AddByExpression(line(0).Substring(14).Trim, line(1), Nothing)
        Next
    End Sub

    Public Sub Save()
        Events.RaiseOnSaveDocument(Me, EventTimingEnum.kBefore)
        Dim sheetMetal = TryCast(ComponentDefinition, SheetMetalComponentDefinition)
        Dim lines As New List(Of String) From {"Type=" & If(sheetMetal Is Nothing, "Part", "SheetMetal"),
                                               "LengthUnits=" & UnitsOfMeasure.GetStringFromType(UnitsOfMeasure.LengthUnits)}
        If sheetMetal IsNot Nothing AndAlso sheetMetal.HasFlatPattern Then
            lines.Add("FlatPatternLength=" & sheetMetal.FlatPattern.Length.ToString(CultureInfo.InvariantCulture))
            lines.Add("FlatPatternWidth=" & sheetMetal.FlatPattern.Width.ToString(CultureInfo.InvariantCulture))
        End If
        lines.AddRange(ComponentDefinition.Parameters.UserParameters.List.Select(Function(p) "UserParameter " & p.Name & " = " & p.Expression))
        File.WriteAllLines(FullFileName, lines)
        Events.RaiseOnSaveDocument(Me, EventTimingEnum.kAfter)
    End Sub
End Class
