Imports System.IO
Imports System.Text

Partial Public Class TreeSensorProcess

    ''' <summary>
    ''' Skims each detail's .tsw file before ProcessReportTSW: the start time from the header, the
    ''' means of x, y and z in degrees, the record farthest in x and y from those means (its index
    ''' and values), and the mean of the temperature values. Details are numbered from 1.
    ''' </summary>
    Private Sub FlagTSWFilesToProcess(ByRef SensorReading1 As TreeSensorLive.ServiceReference1.SensorReading1)
        ' Counts details in list order, so the first detail gets 1 and the third gets 3; any
        ' lngSensorReadingDetailID already set is overwritten.
        Dim intDetailID As Integer = 0

        For Each sr As Global.TreeSensorLive.ServiceReference1.SensorReadingDetail1 In SensorReading1.SensorReadingDetails
            intDetailID = intDetailID + 1
            sr.lngSensorReadingDetailID = intDetailID

            ' FileMode.Open throws when the file is missing, and the exception leaves this method,
            ' so no later detail is skimmed.
            Dim fs As New FileStream(sr.FileName, FileMode.Open)
            Dim b_informationheader(255) As Byte
            fs.Read(b_informationheader, 0, b_informationheader.Length)
            ' The data buffer is sized to whatever follows the 256-byte header, so a 2,000-byte
            ' file gives 1,744 data bytes.
            Dim b_Data(CInt(fs.Length - b_informationheader.Length) - 1) As Byte
            fs.Read(b_Data, 0, b_Data.Length)
            fs.Close()

            ' Start date ddmmyy at byte 130 and time hhmmss.ssss at byte 137.
            Dim dteStart As New Date
            Dim strDate As String = Encoding.ASCII.GetString(b_informationheader, 130, 6)
            If IsNumeric(strDate) Then
                ' The ddmmyy text is read as day, then month, then year, and the year always gets
                ' the prefix 20, so it can only land in the 2000s; header text that is not numeric
                ' leaves the default Date.
                dteStart = New Date(CInt("20" & strDate.Substring(4, 2)), CInt(strDate.Substring(2, 2)), CInt(strDate.Substring(0, 2)))
            End If
            Dim strTime As String = Encoding.ASCII.GetString(b_informationheader, 137, 11)
            If IsNumeric(strTime) Then
                ' The hhmmss.ssss text is added as hours, minutes, then seconds with their
                ' fraction, so 093015.5000 adds 9 h, 30 min and 15.5 s; each substring is
                ' converted implicitly.
                dteStart = dteStart.AddHours(strTime.Substring(0, 2)).AddMinutes(strTime.Substring(2, 2)).AddSeconds(strTime.Substring(4))
            End If
            sr.StartTime = dteStart

            Dim dataset As New List(Of Byte())
            Dim temperatures As New List(Of Integer)
            ' Fills dataset with one 7-byte record per sample (bytes 1-2 x, 3-4 y, 6 z), and fills
            ' temperatures with the values that follow the end marker.
            TMS_Functions.decodeTMS_Mode4_MeasData(b_Data, 0, 20, dataset, temperatures)

            Dim x_values As New List(Of Double)
            Dim y_values As New List(Of Double)
            Dim z_values As New List(Of Double)
            For Each data_set As Byte() In dataset
                Dim x_m1 As Integer = TMS_Functions.combineto13bit(data_set(1), data_set(2))
                ' x is 13-bit two's complement, so 8135 becomes -57, which divided by 285 gives
                ' -0.2 degrees.
                If x_m1 > 4095 Then x_m1 = x_m1 - 8192
                Dim y_m1 As Integer = TMS_Functions.combineto13bit(data_set(3), data_set(4))
                If y_m1 > 4095 Then y_m1 = y_m1 - 8192
                Dim z_m1 As Integer = CInt(data_set(6))
                ' z is one signed byte, so 200 becomes -56.
                If z_m1 > 127 Then z_m1 = z_m1 - 256
                x_values.Add(Math.Round(x_m1 / 285, 9))
                y_values.Add(Math.Round(y_m1 / 285, 9))
                z_values.Add(Math.Round(z_m1 / 285, 9))
            Next
            ' With no records, 0 / 0 gives NaN here, and the loop below runs zero times and sets
            ' nothing.
            sr.XAv = x_values.Sum() / dataset.Count
            sr.YAv = y_values.Sum() / dataset.Count
            sr.ZAv = z_values.Sum() / dataset.Count

            ' Starting at -1 means the first record always wins, because its squared distance is
            ' at least 0; the strict > keeps the earliest of equal distances. z plays no part in
            ' the distance.
            Dim dblMaxDistance As Double = -1
            For i As Integer = 0 To dataset.Count - 1
                Dim dblDistance As Double = (x_values(i) - sr.XAv) ^ 2 + (y_values(i) - sr.YAv) ^ 2
                If dblDistance > dblMaxDistance Then
                    dblMaxDistance = dblDistance
                    sr.IndexOfMaxVector = i
                    sr.XRaw = x_values(i)
                    sr.YRaw = y_values(i)
                    sr.ZRaw = z_values(i)
                End If
            Next

            ' VB's / returns a Double even when both operands are Integers, so the division itself
            ' does not truncate the mean.
            sr.Temperature = temperatures.Sum() / temperatures.Count
        Next
    End Sub

End Class
