' Stand-in for Autodesk Inventor: Marshal.GetActiveObject answers with the running stand-in
' application, since Mono has no running object table. It lies in the global namespace, so the
' add-in's Marshal.GetActiveObject calls reach it when the add-in is built against the stand-in.
Namespace Global
    Public Class Marshal
        Friend Shared Running As Inventor.Application

        Public Shared Function GetActiveObject(ByVal progID As String) As Object
            ' MK_E_UNAVAILABLE, as COM answers when no such object is running.
            If progID <> "Inventor.Application" OrElse Running Is Nothing Then Throw New COMException("Operation unavailable", &H800401E3)
            Return Running
        End Function
    End Class
End Namespace
