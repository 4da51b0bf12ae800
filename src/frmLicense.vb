Imports System.IO

''' <summary>
''' Shows a machine ID, the upper-cased getMD5Hash of GetMACAddress's result, and checks the typed
''' key against a hash of that ID joined to a fixed string's hash; a match is saved to std.lic
''' beside the executable.
''' </summary>
Public Class frmLicense

    Private Sub frmLicense_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strMac As String
        Dim strOut As String
        strMac = GetMACAddress()
        ' Upper-casing lets this ID match the upper-cased key built on activation.
        strOut = UCase(getMD5Hash(strMac))
        txtID.Text = strOut
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        Dim key As String
        Dim sw As StreamWriter
        ' The expected key is built from txtID's current text, and the comparison is
        ' case-sensitive.
        key = UCase(getMD5Hash(txtID.Text & getMD5Hash("ABCD6789XYZ")))
        If key = txtKey.Text Then
            sw = File.CreateText(Application.StartupPath & "\std.lic")
            sw.Write(key)
            sw.Close()
            Close()
        Else
            lblError.Visible = True
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
        ' Cancelling also closes frmGraph.
        frmGraph.Close()
    End Sub
End Class
