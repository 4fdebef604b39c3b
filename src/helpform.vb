' Builds a help dialog whose text box reports the operating system, this application's assembly
' details and the running CAD application's version, language and bitness. The user can copy the
' report to the clipboard or open a support contact page in the default browser. The report is
' built once when the form loads, and the copy button copies whatever the text box holds at that
' moment.
Imports System.Runtime.InteropServices
Public Class helpform

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            ' Copy only copies the current selection, so selecting everything first puts the whole
            ' report on the clipboard. The length check skips the copy when the box is empty, and
            ' any exception, such as a busy clipboard, is silently ignored.
            TextBox1.SelectAll()
            If TextBox1.SelectionLength > 0 Then
                TextBox1.Copy()
            End If
        Catch ex As Exception

        End Try
    End Sub


    Private Sub helpform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oApp As Inventor.Application

        Try
            ' GetActiveObject attaches only to an instance that is already running and registered,
            ' and throws if there is none. Because this call runs before anything is appended,
            ' that failure leaves only the error message in the box.
            oApp = Marshal.GetActiveObject("Inventor.Application")

            ' Each section is a header followed by label, tabs and value lines. The vbCrLf ending
            ' a section's last line, together with the NewLine before the next header, leaves a
            ' blank line between sections.
            TextBox1.Text = TextBox1.Text & "Platform Information"
            TextBox1.Text = TextBox1.Text & System.Environment.NewLine & "Windows OS:" & vbTab & vbTab & vbTab
            TextBox1.Text = TextBox1.Text & My.Computer.Info.OSVersion
            TextBox1.Text = TextBox1.Text & System.Environment.NewLine & "Full Name:" & vbTab & vbTab & vbTab
            TextBox1.Text = TextBox1.Text & My.Computer.Info.OSFullName
            TextBox1.Text = TextBox1.Text & System.Environment.NewLine & "Culture Name:" & vbTab & vbTab & vbTab
            TextBox1.Text = TextBox1.Text & My.Computer.Info.InstalledUICulture.TextInfo.CultureName & vbCrLf

            TextBox1.Text = TextBox1.Text & System.Environment.NewLine & "Application Information"
            TextBox1.Text = TextBox1.Text & System.Environment.NewLine & "Title:" & vbTab & vbTab & vbTab & vbTab
            TextBox1.Text = TextBox1.Text & My.Application.Info.Title
            TextBox1.Text = TextBox1.Text & System.Environment.NewLine & "Description:" & vbTab & vbTab & vbTab
            TextBox1.Text = TextBox1.Text & My.Application.Info.Description
            TextBox1.Text = TextBox1.Text & System.Environment.NewLine & "Version:" & vbTab & vbTab & vbTab & vbTab
            TextBox1.Text = TextBox1.Text & My.Application.Info.Version.ToString + vbCrLf

            TextBox1.Text = TextBox1.Text & System.Environment.NewLine & "Base Software Information"
            TextBox1.Text = TextBox1.Text & System.Environment.NewLine & "Product: " & vbTab & vbTab & vbTab & vbTab
            TextBox1.Text = TextBox1.Text & oApp.SoftwareVersion.ProductName.ToString
            TextBox1.Text = TextBox1.Text & System.Environment.NewLine & "Version:" & vbTab & vbTab & vbTab & vbTab
            TextBox1.Text = TextBox1.Text & oApp.SoftwareVersion.DisplayName
            TextBox1.Text = TextBox1.Text & System.Environment.NewLine & "Service Pack:" & vbTab & vbTab & vbTab
            TextBox1.Text = TextBox1.Text & oApp.SoftwareVersion.ServicePack.ToString

            TextBox1.Text = TextBox1.Text & System.Environment.NewLine & "Language version:" & vbTab & vbTab & vbTab
            TextBox1.Text = TextBox1.Text & oApp.LanguageName.ToString + ", " + oApp.LanguageCode.ToString
            TextBox1.Text = TextBox1.Text & System.Environment.NewLine & "Locale:" & vbTab & vbTab & vbTab & vbTab
            TextBox1.Text = TextBox1.Text & oApp.Locale.ToString
            TextBox1.Text = TextBox1.Text & System.Environment.NewLine & "Is 64 bit:" & vbTab & vbTab & vbTab & vbTab
            TextBox1.Text = TextBox1.Text & oApp.SoftwareVersion.Is64BitVersion.ToString + vbCrLf

            ' The copy button gets focus first, then the support button, then the close button,
            ' with the text box last.
            TextBox1.TabIndex = 3
            Button2.TabIndex = 0
            Button3.TabIndex = 1
            Button1.TabIndex = 2

            Button2.Update()
        Catch ex As Exception
            ' If a later property read throws, the partial report stays in the box and this
            ' message is appended directly after it with no line break.
            TextBox1.Text = TextBox1.Text & "Could not get the information from Computer, Application and CAD Software."
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            ' Process.Start on a web address hands it to the shell's default handler, normally the
            ' browser. Any failure shows a message box instead of throwing.
            System.Diagnostics.Process.Start("http://www.vendor-support.example/contact")
        Catch ex As Exception
            MsgBox("Could not Start Web Browser.")
        End Try
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            System.Diagnostics.Process.Start("http://www.vendor-support.example/contact")
        Catch ex As Exception
            MsgBox("Could not Start Web Browser.")
        End Try
    End Sub
End Class
