' Stand-in for the TMS tree-tilt sensor, a device that can't be had here. It sends the sensor's
' live frames to a serial device, and records Mode 4 .tsw files, from a CSV file whose rows are
' x, y, z (degrees) and temperature.
'   Sensor live DEVICE CSV          one 13-byte frame every 50 ms for each row, over and over
'   Sensor record OUT.tsw CSV START a .tsw file of the rows, 20 a second from START
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Threading

Public Module Sensor

    ''' <summary>Degrees as the sensor's counts: 285 a degree, 13-bit two's complement.</summary>
    Private Function Counts13(ByVal degrees As Double) As Integer
        Return CInt(Math.Round(degrees * 285)) And &H1FFF
    End Function

    ''' <summary>z as the sensor's counts: a signed byte.</summary>
    Private Function CountsZ(ByVal degrees As Double) As Integer
        Return CInt(Math.Round(degrees * 285)) And &HFF
    End Function

    Public Function ReadCsv(ByVal path As String) As List(Of Double())
        Return (From line In File.ReadAllLines(path) Where line.Trim() <> ""
                Select line.Split(","c).Select(Function(v) Double.Parse(v, CultureInfo.InvariantCulture)).ToArray()).ToList()
    End Function

    ''' <summary>
    ''' A live frame: 2, 128, 2, 1, the temperature, x high bits and low byte, y high bits and low
    ''' byte, an unused byte, z, one more byte, 3.
    ''' </summary>
    Public Function Frame(ByVal row As Double()) As Byte()
        Dim x As Integer = Counts13(row(0))
        Dim y As Integer = Counts13(row(1))
        Return New Byte() {2, 128, 2, 1, CByte(CInt(row(3)) And &HFF), CByte(x >> 8), CByte(x And &HFF),
                           CByte(y >> 8), CByte(y And &HFF), 0, CByte(CountsZ(row(2))), 0, 3}
    End Function

    ''' <summary>
    ''' A Mode 4 file: a 256-byte header with the start date (ddmmyy, byte 130) and time
    ''' (hhmmss.ssss, byte 137); 17-byte blocks of four samples (x low, y low, z, then x bits 8-12
    ''' and y bits 8-10 in one byte; byte 16 holds y bits 11-12 of each sample); the end marker;
    ''' then one 3-byte temperature group (12 bits) for each minute of rows. Rows past the last
    ''' whole block of four are left out.
    ''' </summary>
    Public Sub WriteTsw(ByVal path As String, ByVal rows As IList(Of Double()), ByVal start As Date)
        Using fs As New FileStream(path, FileMode.Create)
            Dim header(255) As Byte
            Encoding.ASCII.GetBytes(start.ToString("ddMMyy", CultureInfo.InvariantCulture), 0, 6, header, 130)
            Encoding.ASCII.GetBytes(start.ToString("HHmmss.ffff", CultureInfo.InvariantCulture), 0, 11, header, 137)
            fs.Write(header, 0, header.Length)
            For b As Integer = 0 To rows.Count \ 4 - 1
                Dim block(16) As Byte
                For i As Integer = 0 To 3
                    Dim row As Double() = rows(b * 4 + i)
                    Dim x As Integer = Counts13(row(0))
                    Dim y As Integer = Counts13(row(1))
                    block(i * 4 + 0) = CByte(x And &HFF)
                    block(i * 4 + 1) = CByte(y And &HFF)
                    block(i * 4 + 2) = CByte(CountsZ(row(2)))
                    block(i * 4 + 3) = CByte(((x >> 8) And &H1F) Or (((y >> 8) And &H7) << 5))
                    block(16) = CByte(block(16) Or (((y >> 11) And &H3) << (6 - 2 * i)))
                Next
                fs.Write(block, 0, block.Length)
            Next
            Dim marker As Byte() = Encoding.ASCII.GetBytes("ACCEL. BLOCK END!")
            fs.Write(marker, 0, marker.Length)
            For r As Integer = 0 To rows.Count - 1 Step 1200
                Dim t As Integer = CInt(rows(r)(3)) And &HFFF
                fs.Write(New Byte() {CByte(t >> 4), CByte((t And &HF) << 4), 0}, 0, 3)
            Next
        End Using
    End Sub

    Public Function Main(ByVal args As String()) As Integer
        If args.Length = 3 AndAlso args(0) = "live" Then
            Dim rows As List(Of Double()) = ReadCsv(args(2))
            Using device As New FileStream(args(1), FileMode.Open, FileAccess.Write)
                Do
                    For Each row As Double() In rows
                        Dim bytes As Byte() = Frame(row)
                        device.Write(bytes, 0, bytes.Length)
                        device.Flush()
                        Thread.Sleep(50)
                    Next
                Loop
            End Using
        ElseIf args.Length = 4 AndAlso args(0) = "record" Then
            WriteTsw(args(1), ReadCsv(args(2)), Date.Parse(args(3), CultureInfo.InvariantCulture))
            Return 0
        End If
        Console.Error.WriteLine("usage: Sensor live DEVICE CSV | Sensor record OUT.tsw CSV START")
        Return 2
    End Function

End Module
