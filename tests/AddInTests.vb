<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Each test loads the add-in through the stand-in Inventor's own loading of the manifest and runs its
' command as a click on its ribbon button does.
Public Class AddInTests
    Implements IDisposable

    ''' <summary>
    ''' The tests read and write autoSave under this key directly, so it must be the same path the
    ''' add-in keeps its setting under.
    ''' </summary>
    Const SettingsKey As String = "Software\drareLia\Flat Pattern Extents to Parameters\28\drareLia"
    ''' <summary>
    ''' GetTempFileName creates an empty file right away, and Dispose deletes it.
    ''' </summary>
    Private ReadOnly PartFile As String = Path.GetTempFileName()
    Private AddIn As Inventor.ApplicationAddInServer

    Private Function Load(ParamArray lines As String()) As Inventor.Document
        File.WriteAllLines(PartFile, lines)
        ' Open builds a fresh Application and makes it the running one, so a second Load in the
        ' same test replaces the first document and ribbon.
        AddIn = Inventor.Host.Open(PartFile, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Autodesk.drareLia.Inventor.addin"))
        Return CType(Marshal.GetActiveObject("Inventor.Application"), Inventor.Application).ActiveEditDocument
    End Function

    Private Function LoadSheetMetal(ByVal units As String) As Inventor.Document
        Return Load("Type=SheetMetal", "LengthUnits=" & units, "FlatPatternLength=25.4", "FlatPatternWidth=12.7")
    End Function

    Private Shared Function Command() As Inventor.ButtonDefinition
        Dim app As Inventor.Application = Marshal.GetActiveObject("Inventor.Application")
        ' Single works because each Load starts from a new ribbon, so the add-in's panel and
        ' button each appear exactly once.
        Return app.UserInterfaceManager.Ribbons("Part").RibbonTabs("id_TabSheetMetal").RibbonPanels.Single().CommandControls.Single()
    End Function

    Private Shared Function RunCommand() As Form
        Command().Execute()
        ' This is the add-in's shared form field, so it still holds whatever the last run left, or
        ' Nothing once a test clears it.
        Return Global.drareLia.drareLia.StandardAddInServer.m_MyForm
    End Function

    Private Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return form.Controls.Find(name, True).Single()
    End Function

    Private Shared Function Extents(ByVal form As Form) As String()
        Return {"TextBox1", "TextBox2", "TextBox3"}.Select(Function(n) Find(Of TextBox)(form, n).Text).ToArray()
    End Function

    Private Shared Function Parameters(ByVal document As Inventor.Document) As String()
        Dim userParameters = document.ComponentDefinition.Parameters.UserParameters
        ' Take(Count) stops at the parameters that exist, so an empty collection gives an empty
        ' array rather than a throw from the indexer on a missing name. It relies on the add-in
        ' adding them in this order.
        Return {"FlatPatternLength", "FlatPatternWidth", "FlatPatternArea"}.Take(userParameters.Count).Select(Function(n) userParameters(n).Expression).ToArray()
    End Function

    Private Shared Property AutoSave As Object
        Get
            ' CreateSubKey opens the key or creates it, so the read does not fail on a clean
            ' machine. An absent value comes back as Nothing.
            Return Microsoft.Win32.Registry.CurrentUser.CreateSubKey(SettingsKey).GetValue("autoSave")
        End Get
        Set(ByVal value As Object)
            If value Is Nothing Then
                ' Passing False means deleting a value that is already absent does not throw.
                Microsoft.Win32.Registry.CurrentUser.CreateSubKey(SettingsKey).DeleteValue("autoSave", False)
            Else
                Microsoft.Win32.Registry.CurrentUser.CreateSubKey(SettingsKey).SetValue("autoSave", value)
            End If
        End Set
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The list is copied first because disposing a form removes it from OpenForms while the
        ' loop runs.
        For Each openForm In Application.OpenForms.Cast(Of Form).ToList()
            openForm.Dispose()
        Next
        File.Delete(PartFile)
    End Sub

    <Fact>
    Public Sub Load_PlacesTheCommandOnTheSheetMetalTabAndItOpensForm1ForTheActivePart()
        LoadSheetMetal("in")

        Dim form = RunCommand()

        Assert.True(form.Visible)
        ' Worked numbers: 25.4 cm is 10 in and 12.7 cm is 5 in, and 10 × 5 gives 50. The form
        ' writes the area unit as "in ^2", with a space.
        Assert.Equal({"10 in", "5 in", "50 in ^2"}, Extents(form))
    End Sub

    <Fact>
    Public Sub ShowExtents_ConvertsToTheDocumentsUnitAndRoundsToThreeDecimals()
        Load("Type=SheetMetal", "LengthUnits=mm", "FlatPatternLength=25.4", "FlatPatternWidth=1.23456")

        ' 25.4 cm is 254 mm, and 1.23456 cm is 12.3456 mm, which rounds to 12.346. The area is 254
        ' × 12.3456 = 3135.7824, rounded to 3135.782, so it comes from the unrounded lengths.
        Assert.Equal({"254 mm", "12.346 mm", "3135.782 mm ^2"}, Extents(RunCommand()))
    End Sub

    <Fact>
    Public Sub Ok_WritesTheParametersAndTheSetting_ASecondOkUpdatesThem()
        Dim document = LoadSheetMetal("in")
        Dim form = RunCommand()
        Find(Of CheckBox)(form, "CheckBox1").Checked = True
        Find(Of Button)(form, "Button1").PerformClick()

        Assert.Equal({"10 in", "5 in", "50 in^2"}, Parameters(document))
        Assert.Equal("True", AutoSave)

        ' Only the document's units change, so the second OK has to rewrite the existing
        ' parameters in mm: 254, 127 and 254 × 127 = 32258.
        document.UnitsOfMeasure.LengthUnits = Inventor.UnitsTypeEnum.kMillimeterLengthUnits
        form = RunCommand()
        Assert.True(Find(Of CheckBox)(form, "CheckBox1").Checked)
        Find(Of CheckBox)(form, "CheckBox1").Checked = False
        Find(Of Button)(form, "Button1").PerformClick()

        Assert.Equal({"254 mm", "127 mm", "32258 mm^2"}, Parameters(document))
        Assert.Equal("False", AutoSave)
    End Sub

    <Fact>
    Public Sub Cancel_WritesNothingAndKeepsTheSetting()
        AutoSave = "False"
        Dim document = LoadSheetMetal("in")
        Dim form = RunCommand()
        Find(Of CheckBox)(form, "CheckBox1").Checked = True
        Find(Of Button)(form, "Button2").PerformClick()

        ' Cancel adds no user parameters at all, even with the box checked.
        Assert.Empty(Parameters(document))
        Assert.Equal("False", AutoSave)
    End Sub

    <Fact>
    Public Sub Save_WritesTheParametersIntoTheFileOnlyWithTheSettingOnAndForSheetMetal()
        AutoSave = "True"
        LoadSheetMetal("in").Save()
        Assert.Equal({"UserParameter FlatPatternLength = 10 in", "UserParameter FlatPatternWidth = 5 in", "UserParameter FlatPatternArea = 50 in^2"},
                     File.ReadAllLines(PartFile).Where(Function(l) l.StartsWith("UserParameter")))

        ' A plain part gets no parameters on save, even with the setting on.
        Load("Type=Part", "LengthUnits=in").Save()
        Assert.DoesNotContain(File.ReadAllLines(PartFile), Function(l) l.StartsWith("UserParameter"))

        AutoSave = "False"
        LoadSheetMetal("in").Save()
        Assert.DoesNotContain(File.ReadAllLines(PartFile), Function(l) l.StartsWith("UserParameter"))
    End Sub

    <Fact>
    Public Sub Settings_AMissingKeyGetsTheDefault_AStoredValueIsReadAsItIs()
        AutoSave = Nothing
        LoadSheetMetal("in")
        Assert.False(Find(Of CheckBox)(RunCommand(), "CheckBox1").Checked)
        ' A missing value reads as unchecked, and the add-in then stores "False".
        Assert.Equal("False", AutoSave)

        AutoSave = "yes"
        ' A stored "yes" checks the box and stays unchanged in the registry.
        Assert.True(Find(Of CheckBox)(RunCommand(), "CheckBox1").Checked)
        Assert.Equal("yes", AutoSave)
    End Sub

    <Fact>
    Public Sub Unload_DisablesTheCommandAndStopsWritingOnSave()
        AutoSave = "True"
        Dim document = LoadSheetMetal("in")
        AddIn.Deactivate()
        ' Clearing the shared field lets the Null check show that the disabled command opened no
        ' new form.
        Global.drareLia.drareLia.StandardAddInServer.m_MyForm = Nothing

        Assert.False(Command().Enabled)
        Assert.Null(RunCommand())
        document.Save()
        Assert.DoesNotContain(File.ReadAllLines(PartFile), Function(l) l.StartsWith("UserParameter"))
    End Sub

    <Fact>
    Public Sub InfoWindow_ListsTheAddInAndTheHostAndCopiesThemToTheClipboard()
        LoadSheetMetal("in")
        Find(Of Button)(RunCommand(), "Button3").PerformClick()
        Dim help = Application.OpenForms("helpform")
        Dim text = Find(Of TextBox)(help, "TextBox1").Text

        For Each expected In {"drareLia", "Writes a sheet metal part's flat pattern extents into its user parameters", "28.0.0.0",
                              "Autodesk Inventor (stand-in)", "2024 (stand-in)", "Is 64 bit:"}
            Assert.Contains(expected, text)
        Next
        ' The info text must carry no failure message from gathering the add-in or host details.
        Assert.DoesNotContain("Could not get the information", text)

        Find(Of Button)(help, "Button2").PerformClick()
        Assert.Equal(text, Clipboard.GetText())
    End Sub
End Class
