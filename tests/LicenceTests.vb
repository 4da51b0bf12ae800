Imports System.Net.NetworkInformation
Imports System.Security.Cryptography

Public Class LicenceTests

    <Fact>
    Public Sub IdentifierIsTheMd5OfTheMacAndAWrongKeyIsRefused()
        ' Takes the first interface whose physical address string is non-empty, so interfaces with
        ' no address, such as loopback, are passed over.
        Dim mac As String = NetworkInterface.GetAllNetworkInterfaces().Select(Function(n) n.GetPhysicalAddress().ToString()).First(Function(m) m <> "")
        ' The MD5 of the ASCII bytes is written as two upper-case hex digits per byte, giving a
        ' 32-character string.
        Dim identifier As String = String.Concat(MD5.Create().ComputeHash(Text.Encoding.ASCII.GetBytes(mac)).Select(Function(b) b.ToString("X2")))
        Dim licence As String = IO.Path.Combine(Application.StartupPath, "std.lic")
        Dim frm As New frmLicense()
        frm.Show()
        Try
            Assert.Equal(identifier, frm.txtID.Text)
            Assert.False(frm.lblError.Visible)

            ' The identifier itself is entered as the key, and the form must refuse it.
            frm.txtKey.Text = identifier
            Run(frm, "cmdClear_Click", frm, EventArgs.Empty)
            Assert.True(frm.lblError.Visible)
            Assert.Equal("INVALID KEY!", frm.lblError.Text)
            ' Both ways of building the path are checked, so no licence file may be written on
            ' refusal.
            Assert.False(File.Exists(licence) OrElse File.Exists(Application.StartupPath & "\std.lic"))
        Finally
            ' Disposing in Finally closes the form even when an assertion fails.
            frm.Dispose()
        End Try
    End Sub

End Class
