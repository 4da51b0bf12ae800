' Stand-in for the outside SerialPortTester library, which is written for Windows: there,
' Execute clears a flag in the port driver's settings before the port is opened. That flag has no
' counterpart here, so the stand-in only opens and closes the named port's device, and throws
' when it cannot, as the real helper does for a port that is not there.
Namespace SerialPortTester

    Public Class SerialPortFixer

        Public Shared Sub Execute(ByVal portName As String)
            Using device As New System.IO.FileStream(portName, System.IO.FileMode.Open, System.IO.FileAccess.ReadWrite)
            End Using
        End Sub

    End Class

End Namespace
