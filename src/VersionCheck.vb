' Compares this program's major version with the major version of the running Inventor. It warns
' the user and returns False when the program's version is lower.
Option Strict Off
Option Explicit On
Imports Inventor

Module VersionCheck

    Function VerCheck() As Boolean
        Dim oAppI As Inventor.Application = Marshal.GetActiveObject("Inventor.Application")

        Dim verCurr As Boolean = False

        Try
            Dim MajorVer As Integer
            MajorVer = oAppI.SoftwareVersion.Major

            Dim AppVer, AppVers As String
            AppVer = My.Application.Info.Version.ToString
            AppVers = AppVer.Split(".")(0)

            ' Because Option Strict is Off, the string is converted to a number before the
            ' comparison, so "2" < 3 is True.
            If AppVers < MajorVer Then
                MsgBox("Your app version is " & AppVers & " and Inventor version is " & MajorVer)
                verCurr = False
            Else
                verCurr = True
            End If

        Catch er As Exception


        End Try
        Return verCurr

    End Function
End Module
