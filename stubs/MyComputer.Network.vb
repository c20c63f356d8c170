' Stand-in, compiled in only where the program is not built on Windows: under Mono the Visual Basic run-time's
' Network.DownloadFile with showUI True throws NullReferenceException (its progress dialog's constructor never
' creates the controls it sets), so this DownloadFile hands the same download on to it with showUI False.
Namespace My
    Partial Friend Class MyComputer
        Public Shadows ReadOnly Property Network As New MonoNetwork
    End Class

    Friend Class MonoNetwork
        Inherits Microsoft.VisualBasic.Devices.Network

        Public Shadows Sub DownloadFile(ByVal address As String, ByVal destinationFileName As String, ByVal userName As String, ByVal password As String, ByVal showUI As Boolean, ByVal connectionTimeout As Integer, ByVal overwrite As Boolean)
            MyBase.DownloadFile(address, destinationFileName, userName, password, False, connectionTimeout, overwrite)
        End Sub
    End Class
End Namespace
