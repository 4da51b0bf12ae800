Imports System.Net.NetworkInformation
Imports System.Security.Cryptography
Imports System.Text

Public Module Functions

    ''' <summary>
    ''' The MD5 of the text's ASCII bytes, as 32 lower-case hex digits.
    ''' </summary>
    Public Function getMD5Hash(ByVal strToHash As String) As String
        Dim bytHash() As Byte = MD5.Create().ComputeHash(Encoding.ASCII.GetBytes(strToHash))
        Dim sb As New StringBuilder
        For Each b As Byte In bytHash
            sb.Append(b.ToString("x2"))
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' The hardware address of the first network adapter that has one, as hex digits.
    ''' </summary>
    Public Function GetMACAddress() As String
        For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            Dim strMac As String = nic.GetPhysicalAddress().ToString()
            If strMac <> "" Then
                Return strMac
            End If
        Next
        Return ""
    End Function

End Module
