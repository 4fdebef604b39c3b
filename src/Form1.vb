' Reads the flat pattern extents of the active Inventor edit document and shows its length, width
' and area. GetExtents fills shared values that the load handler copies into the text boxes. The
' OK button passes the same document to SetParams. It also stores the checkbox state under
' "autoSave" through Main.Reg_W, which Main.Reg_R reads back on load.
Imports System
Imports System.Windows.Forms
Imports System.Runtime.InteropServices


Public Class Form1
    ''' <summary>
    ''' Any stored text other than "False" checks the box.
    ''' </summary>
    Dim f_autoSave As String


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            ' Clears the shared extent values before the form closes.
            strLength = Nothing
            strWidth = Nothing
            strArea = Nothing
            strUnits = Nothing
            dbArea = Nothing
        Catch ex As Exception

        End Try

        Me.Close()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Dim ThisApp As Inventor.Application
            ' GetActiveObject throws if Inventor is not running; the outer Catch swallows it, so
            ' the form still opens with empty boxes.
            ThisApp = Marshal.GetActiveObject("Inventor.Application")
            Dim oDoc As Inventor.Document


            oDoc = ThisApp.ActiveEditDocument

            Call GetExtents(oDoc)

            TextBox1.Text = strLength
            TextBox2.Text = strWidth
            TextBox3.Text = dbArea.ToString() + " " + strUnits + " ^2"

            Me.CheckBox1.Text = "Save Extents to Parameters" + vbCrLf + "During Save"

            Try

                f_autoSave = Main.Reg_R("autoSave", "False")

                If f_autoSave = "False" Then
                    CheckBox1.Checked = False
                Else
                    CheckBox1.Checked = True
                End If

                ' An empty length means GetExtents found no flat pattern, so the form warns and
                ' closes.
                If TextBox1.Text = "" Then
                    MsgBox("Part does not have Flat Pattern")
                    Me.Close()
                    Exit Sub
                End If
            Catch ex As Exception

            End Try
        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        'set length, width and area to selected part

        Try
            Dim ThisApp As Inventor.Application
            ThisApp = Marshal.GetActiveObject("Inventor.Application")
            Dim oDoc As Inventor.Document


            oDoc = ThisApp.ActiveEditDocument

            Call SetParams(oDoc)

            ' Runs only if SetParams succeeds; a failure skips this and Close, leaving the form
            ' open.
            Main.Reg_W("autoSave", CheckBox1.Checked.ToString)

            Me.Close()

        Catch ex As Exception

            MsgBox("Could not set the parameters: " & ex.Message)

        End Try

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim myForm As helpform

        myForm = New helpform()
        myForm.Show()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Try

            System.Diagnostics.Process.Start("http://www.vendor.example/products?product=flatpatternextentstoparameters")

        Catch ex As Exception

            MsgBox("Could not Start Web Browser.")

        End Try
    End Sub

End Class
