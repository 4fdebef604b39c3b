' Stand-in for Autodesk Inventor: the host program, started as Inventor.exe <part file> <add-in manifest>.
' It opens the part, loads the add-in the way Inventor does, and shows a window with a button for each
' command that the add-in placed on the ribbon and a Save button. Closing the window unloads the add-in.
Public Class Host
    Public Shared Sub Main(ByVal args As String())
        ' In an AppDomain of its own there is no entry assembly, so the add-in reads its own assembly
        ' information, as inside Inventor.
        Dim domain = AppDomain.CreateDomain("Inventor")
        domain.SetData("args", args)
        domain.DoCallBack(AddressOf Run)
    End Sub

    Private Shared Sub Run()
        Dim args As String() = AppDomain.CurrentDomain.GetData("args")
        Dim addIn = Open(args(0), args(1))
        Dim app As Application = Marshal.GetActiveObject("Inventor.Application")
        Dim commands As New FlowLayoutPanel With {.Dock = DockStyle.Fill}
        For Each definition In app.UserInterfaceManager.Ribbons.Values.SelectMany(Function(r) r.RibbonTabs.Values).SelectMany(Function(t) t.RibbonPanels).SelectMany(Function(p) p.CommandControls)
            Dim button As New Button With {.Text = definition.DisplayName, .AutoSize = True}
            AddHandler button.Click, Sub() definition.Execute()
            commands.Controls.Add(button)
        Next
        Dim save As New Button With {.Text = "Save", .AutoSize = True}
        AddHandler save.Click, Sub() app.ActiveEditDocument.Save()
        commands.Controls.Add(save)

        Dim window As New Form With {.Text = "Inventor (stand-in) - " & app.ActiveEditDocument.FullFileName, .Width = 480, .Height = 120}
        window.Controls.Add(commands)
        AddHandler window.FormClosed, Sub() addIn.Deactivate()
        System.Windows.Forms.Application.Run(window)
    End Sub

    ''' <summary>
    ''' Opens the part as the active edit document, registers the application as the running one, and
    ''' loads the add-in: the class in the manifest's Assembly whose GuidAttribute is its ClassId.
    ''' </summary>
    Public Shared Function Open(ByVal partFile As String, ByVal manifest As String) As ApplicationAddInServer
        Dim app As New Application(partFile)
        Marshal.Running = app
        Dim addIn = XElement.Load(manifest)
        Dim assembly = Reflection.Assembly.LoadFrom(Path.Combine(Path.GetDirectoryName(Path.GetFullPath(manifest)), addIn.Element("Assembly").Value))
        Dim classId As New Guid(addIn.Element("ClassId").Value)
        Dim server As ApplicationAddInServer = Activator.CreateInstance(assembly.GetTypes().First(Function(t) t.GUID = classId))
        server.Activate(New ApplicationAddInSite(app), True)
        Return server
    End Function
End Class
