Imports TreeSensorLive.ServiceReference1

''' <summary>Building a report: the skim of the .tsw files, ProcessReport and the report service.</summary>
Public Class ReportTests

    ''' <summary>
    ''' The 250 milliseconds test that StartTime keeps sub-second precision, while the report rows
    ''' in the third test print only whole seconds.
    ''' </summary>
    Private ReadOnly start As New Date(2026, 5, 2, 14, 5, 30, 250)

    <Fact>
    Public Sub TheSkimTakesTheStartTimeTheMeansAndTheFarthestRecord()
        Dim folder As String = NewFolder()
        ' 1240 records at (0.2, 0.4, 0.1) but record 17 at (1.2, -0.6); a temperature group a minute: 300, 340.
        Tsw(IO.Path.Combine(folder, "a.tsw"), start, 1240, Function(i) If(i = 17, {1.2, -0.6, 0.1, 300.0}, {0.2, 0.4, 0.1, 300 + 40 * (i \ 1200)}))
        Dim reading As New SensorReading1
        Call New TreeSensorProcess().ProcessReport(reading, folder, "")

        Dim detail As SensorReadingDetail1 = reading.SensorReadingDetails.Single()
        Assert.Equal(1, detail.lngSensorReadingDetailID)
        Assert.Equal(start, detail.StartTime)
        ' Only record 17 differs, by +1.0 in X and -1.0 in Y, so each mean moves by 1/1240, about
        ' 0.0008, from the common value.
        Assert.Equal(0.2 + 1.0 / 1240, detail.XAv, 3)
        Assert.Equal(0.4 - 1.0 / 1240, detail.YAv, 3)
        Assert.Equal(0.1, detail.ZAv, 2)
        Assert.Equal(17, detail.IndexOfMaxVector)
        Assert.Equal({1.2, -0.6, 0.1}, {Math.Round(detail.XRaw, 2), Math.Round(detail.YRaw, 2), Math.Round(detail.ZRaw, 2)})
        ' The expected 320 is the average of the two group values, (300 + 340) / 2, not the
        ' per-record mean of about 301.3.
        Assert.Equal(320.0, detail.Temperature)
    End Sub

    <Fact>
    Public Sub DirectionsFallInTheirSectors()
        Dim folder As String = NewFolder()
        ' Each file's farthest record lies opposite the direction of the tilt it reports.
        Dim tilts As New Dictionary(Of String, Double()) From {
            {"east", {-1.0, 0.0}}, {"north", {0.0, -1.0}}, {"south west", {1.0, 1.0}}, {"north west", {1.0, -1.0}}}
        For Each tilt In tilts
            ' Only X and Y vary; Z stays 0 and temperature 300, so the tilt alone decides the
            ' direction.
            Dim farthest As Double() = {tilt.Value(0), tilt.Value(1), 0, 300}
            Tsw(IO.Path.Combine(folder, tilt.Key & ".tsw"), start, 40, Function(i) If(i = 5, farthest, {0.0, 0.0, 0, 300}))
        Next
        Dim reading As New SensorReading1
        Call New TreeSensorProcess().ProcessReport(reading, folder, "")

        For Each detail As SensorReadingDetail1 In reading.SensorReadingDetails
            ' The expected sector is the file name, so the east file must have its farthest record
            ' at (-1, 0).
            Assert.Equal(IO.Path.GetFileNameWithoutExtension(detail.FileName), detail.AdjustedDirection)
            Assert.Equal(detail.AdjustedDirection, detail.SensorReadingDetailLines.Single().Direction)
        Next
        ' The east mean X is -1/40 = -0.025, so the farthest record at -1 lies 0.975 from the
        ' mean.
        Assert.Equal(1.0 - 1.0 / 40, reading.SensorReadingDetails.First(Function(d) d.AdjustedDirection = "east").AdjustedVector, 2)
    End Sub

    ''' <summary>Needs the report server stand-in running at the address in app.config.</summary>
    <Fact>
    Public Sub AReportFromTwoFoldersComesBackFromTheServiceAndIsSaved()
        Dim main As String = NewFolder()
        Dim control As String = NewFolder()
        For f As Integer = 0 To 2
            ' The three main files start an hour apart and have their farthest X at 0, 0.5 and
            ' 1.0, while the control files stay at the origin.
            Tsw(IO.Path.Combine(main, "m" & f & ".tsw"), start.AddHours(f), 40, Function(i) If(i = 5, {0.5 * f, -0.3, 0, 300}, {0.1, 0.1, 0, 300}))
            Tsw(IO.Path.Combine(control, "c" & f & ".tsw"), start.AddHours(f), 40, Function(i) {0.0, 0.0, 0, 300})
        Next
        Dim frm As New frmReport()
        ' The ampersand checks HTML encoding, which the assertion on the page title relies on.
        frm.txtClient.Text = "Oak & Ash Ltd"
        frm.txtFolder.Text = main
        frm.txtControlFolder.Text = control
        Dim saved As String = IO.Path.Combine(NewFolder(), "Report.html")
        Answer(frm.SaveFileDialog1, saved)
        Run(frm, "cmdCreate_Click", frm, EventArgs.Empty)

        Dim html As String = File.ReadAllText(saved)
        Assert.Contains("Tilt report for Oak &amp; Ash Ltd", html)
        ' There is one row per main file, at hours 14, 15 and 16.
        Assert.Equal(3, Text.RegularExpressions.Regex.Matches(html, "<tr><td>2026-05-02 1[4-6]:05:30</td>").Count)
        ' Each match is a PNG image embedded as a base64 data URI.
        Assert.Equal(4, Text.RegularExpressions.Regex.Matches(html, "<img src=""data:image/png;base64,iVBOR").Count)
    End Sub

End Class
