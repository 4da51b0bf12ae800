Imports ZedGraph

''' <summary>The main window's jobs, from its own handlers, behind the licence check.</summary>
Public Class GraphTests

    ''' <summary>
    ''' The 15 s start, and the fractions added to it later, let the tests check where each record's
    ''' 50 ms interval lands on the clock.
    ''' </summary>
    Private ReadOnly start As New Date(2026, 3, 14, 9, 30, 15)

    ''' <summary>Loads one .tsw file of 8 records (x 0.2, y -0.4, z 0.2) through the Open dialog.</summary>
    Private Function LoadDataset(ByVal frm As frmGraph, ByVal tab As Integer) As String
        ' Eight records make two blocks of four, and a temperature of 300 fits the 12-bit group.
        Dim path As String = Tsw(IO.Path.Combine(NewFolder(), "a.tsw"), start, 8, Function(i) {0.2, -0.4, 0.2, 300})
        frm.TabControl1.SelectedIndex = tab
        ' Answer must be armed before the handler runs, because ShowDialog blocks until the timer
        ' answers it.
        Answer(frm.OpenFileDialog1, path)
        Run(frm, "cmdDataLoad_Click", frm, EventArgs.Empty)
        Return path
    End Function

    <Fact>
    Public Sub LoadDatasetShowsTheRecordsInTheGridAndTheLinearGraph()
        Dim frm As frmGraph = NewGraphForm()
        LoadDataset(frm, 2)

        ' RowCount includes the grid's empty new-row line, hence the - 1.
        Assert.Equal(8, frm.DataGridView1.RowCount - 1)
        ' The first row's time is start plus one 50 ms interval, not start itself.
        Assert.Equal(CStr(start.AddSeconds(0.05)), frm.DataGridView1(0, 0).Value)
        ' The resultant 0.447 is sqrt(0.2² + 0.4²): it uses x and y only and leaves z out.
        Assert.Equal({"0.200", "-0.400", "0.200", "0.447"}, Enumerable.Range(2, 4).Select(Function(c) CStr(frm.DataGridView1(c, 7).Value)))
        Assert.Equal("1 Files. First is a.tsw.", frm.lblFilesDisplayed.Text)

        frm.TabControl1.SelectedIndex = 0
        Run(frm, "RunPageChangeEvent")
        Dim pane As GraphPane = frm.ZedGraphControl1.GraphPane
        Assert.Equal(8, pane.CurveList(0).Points.Count)
        ' X is seconds from start, so the eighth point sits at 8 × 0.05 = 0.4.
        Assert.Equal(0.4, pane.CurveList(0).Points(7).X, 6)
        Assert.Equal({0.2, -0.4, 0.2, 0.447}, Enumerable.Range(0, 4).Select(Function(c) Math.Round(pane.CurveList(c).Points(0).Y, 3)))
    End Sub

    <Fact>
    Public Sub ExportToCsvWritesTheGridThroughTheSaveDialog()
        Dim frm As frmGraph = NewGraphForm()
        LoadDataset(frm, 2)
        Dim csv As String = IO.Path.Combine(NewFolder(), "Data.csv")
        Answer(frm.SaveFileDialog1, csv)
        Run(frm, "cmdExport_Click", frm, EventArgs.Empty)

        Dim lines As String() = File.ReadAllLines(csv)
        ' Eight lines: there is no header line and no line for the new-row line.
        Assert.Equal(8, lines.Length)
        ' The columns are time, elapsed seconds, x, y, z, resultant, and a last column that is 0
        ' for file data; the live test shows temperature in that column.
        Assert.Equal(CStr(start.AddSeconds(0.05)) & ",0.05,0.200,-0.400,0.200,0.447,0", lines(0))
    End Sub

    <Fact>
    Public Sub GraphOptionsSetTheScalesAndShowTheCurves()
        Dim frm As frmGraph = NewGraphForm()
        Dim linear As GraphPane = frm.ZedGraphControl1.GraphPane
        frm.txtMin.Text = "-2"
        frm.txtMax.Text = "3"
        ' Typing in the boxes sets the linear Y scale at once.
        Assert.Equal({-2.0, 3.0}, {linear.YAxis.Scale.Min, linear.YAxis.Scale.Max})
        frm.chkAutoScaleLinear.Checked = True
        Assert.True(linear.YAxis.Scale.MinAuto And linear.YAxis.Scale.MaxAuto)
        ' Turning autoscale on disables the min box.
        Assert.False(frm.txtMin.Enabled)

        frm.chkX.Checked = False
        frm.chkz.Checked = True
        frm.chkResultant.Checked = True
        ' Curves are ordered x, y, z, resultant, and y is expected to be visible without being
        ' touched.
        Assert.Equal({False, True, True, True}, linear.CurveList.Select(Function(c) c.IsVisible))

        Dim tilt As GraphPane = frm.ZedGraphControl2.GraphPane
        frm.TabControl1.SelectedIndex = 1
        Run(frm, "RunPageChangeEvent")
        frm.txtTiltRange.Text = "4"
        ' One range value sets both axes of the tilt pane, symmetrically around zero.
        Assert.Equal({-4.0, 4.0, -4.0, 4.0}, {tilt.XAxis.Scale.Min, tilt.XAxis.Scale.Max, tilt.YAxis.Scale.Min, tilt.YAxis.Scale.Max})
        frm.chkAutoScaleTilt.Checked = True
        Assert.True(tilt.XAxis.Scale.MinAuto And tilt.YAxis.Scale.MaxAuto)
        Assert.False(frm.txtTiltRange.Enabled)
    End Sub

    <Fact>
    Public Sub ConversionTurnsAFolderOfTswFilesIntoTextFiles()
        Dim tin As String = NewFolder()
        Dim tout As String = NewFolder()
        ' Starting 0.95 s in, the first row lands on a whole second, start + 1 s, once the 50 ms
        ' interval is added.
        Dim startAt As Date = start.AddSeconds(0.95)
        Tsw(IO.Path.Combine(tin, "a.tsw"), startAt, 8, Function(i) {0.2, -0.4, 0.2, 300})
        Tsw(IO.Path.Combine(tin, "b.tsw"), startAt, 4, Function(i) {-1.0, 1.0, 0, 300})
        Dim frm As frmGraph = NewGraphForm()
        ' Process before an input folder is chosen does nothing.
        Run(frm, "cmdProcess_Click", frm, EventArgs.Empty)
        ' With no input folder chosen, the click leaves lblFiles empty.
        Assert.Equal("", frm.lblFiles.Text)
        Answer(frm.FolderBrowserDialog1, tin)
        Run(frm, "cmdConvert_Click", frm, EventArgs.Empty)
        Answer(frm.FolderBrowserDialog2, tout)
        Run(frm, "cmdConvertOutput_Click", frm, EventArgs.Empty)
        Run(frm, "cmdProcess_Click", frm, EventArgs.Empty)

        ' Each .tsw gives one .txt with the same base name.
        Assert.Equal({"a.txt", "b.txt"}, Directory.GetFiles(tout).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f))
        Dim a As String() = File.ReadAllLines(IO.Path.Combine(tout, "a.txt"))
        Assert.Equal(8, a.Length)
        ' A line holds time, x, y and z with no resultant: 0.2 degrees was written as 57 counts
        ' and is read back as 57/285 rounded to 9 places, and -0.4 as -114.
        Assert.Equal(CStr(start.AddSeconds(1)) & "," & CStr(Math.Round(57 / 285, 9)) & "," & CStr(Math.Round(-114 / 285, 9)) & "," & CStr(Math.Round(57 / 285, 9)), a(0))
        ' b.tsw's 4 rows are exactly one block, and -1 and 1 degrees are 285 counts each, so they
        ' come back as whole numbers.
        Assert.Equal(CStr(start.AddSeconds(1)) & ",-1,1,0", File.ReadAllLines(IO.Path.Combine(tout, "b.txt"))(0))
        Assert.StartsWith("2 files successfully processed.", frm.lblFiles.Text)
    End Sub

    ''' <summary>The live frame's seven data bytes, as RunGraph hands them to extractvalues.</summary>
    Private Sub Receive(ByVal frm As frmGraph, ByVal x As Double, ByVal y As Double)
        ' Bytes 4 to 10 of a live frame are the temperature, x high and low, y high and low, an
        ' unused byte, and z.
        Run(frm, "extractvalues", Sensor.Sensor.Frame({x, y, 0, 25}).Skip(4).Take(7).ToArray())
    End Sub

    <Fact>
    Public Sub AJumpOfThreeDegreesIsHeldBackUntilTheThirdInARow()
        Dim frm As frmGraph = NewGraphForm()
        Dim points As IPointList = frm.ZedGraphControl1.GraphPane.CurveList(0).Points
        Receive(frm, 1, 1)
        ' A 3-degree jump from 1 is held back, so after the first two 4s only one point is
        ' plotted.
        Receive(frm, 4, 1)
        Receive(frm, 4, 1)
        Assert.Equal(1, points.Count)
        ' The third 4 in a row is accepted.
        Receive(frm, 4, 1)
        Receive(frm, 3.6, 1)
        ' 3.6 is close to 4 and is plotted, while 0 is 3.6 away from 3.6 and is held back, leaving
        ' three points.
        Receive(frm, 0, 1)
        Assert.Equal({1.0, 4.0, 3.6}, Enumerable.Range(0, points.Count).Select(Function(i) Math.Round(points(i).Y, 3)))
    End Sub

    ''' <summary>
    ''' Start, frames from the sensor over a pty pair, Stop. Needs socat, and the test process
    ''' started with stubs/pty_modem_lines.so in LD_PRELOAD, as build.sh runs the tests.
    ''' </summary>
    <Fact>
    Public Sub LiveFramesBecomePointsAndRowsWithTheOffsetsAdded()
        Dim folder As String = NewFolder()
        Dim device As String = IO.Path.Combine(folder, "ttyTMS")
        Dim sensorEnd As String = IO.Path.Combine(folder, "sensor")
        ' socat links two ptys: the form opens device, and the test writes frames to sensorEnd.
        Using socat As Process = Process.Start("socat", "pty,link=" & device & ",raw,echo=0 pty,link=" & sensorEnd & ",raw,echo=0")
            Try
                ' The links do not appear at once, so the test waits until both exist.
                Do Until File.Exists(device) And File.Exists(sensorEnd)
                    Threading.Thread.Sleep(50)
                Loop
                Dim frm As frmGraph = NewGraphForm()
                ' Reading Handle creates the window handle without showing the form.
                Dim handle As IntPtr = frm.Handle
                ' The offsets give x 1.0 + 0.5 = 1.5 and y 2.0 - 0.25 = 1.75; z, at 0.2, gets no
                ' offset.
                frm.txtAdjustY.Value = -0.25D
                frm.txtAdjustX.Value = 0.5D
                frm.cboCOMPort.Items.Add(device)
                frm.cboCOMPort.SelectedIndex = 0
                Run(frm, "cmdOperation_Click", frm, EventArgs.Empty)
                Assert.Equal("Stop", frm.cmdOperation.Text)
                ' While reading, only two tabs are shown; all four return after Stop.
                Assert.Equal(2, frm.TabControl1.TabPages.Count)
                ' The sensor sends until the form has plotted ten frames, for at most ten seconds.
                Dim linear As GraphPane = frm.ZedGraphControl1.GraphPane
                Using sensorPort As New FileStream(sensorEnd, FileMode.Open, FileAccess.Write)
                    Dim bytes As Byte() = Sensor.Sensor.Frame({1.0, 2.0, 0.2, 25})
                    ' At most 200 frames × 50 ms, which is ten seconds.
                    For i As Integer = 1 To 200
                        sensorPort.Write(bytes, 0, bytes.Length)
                        sensorPort.Flush()
                        Threading.Thread.Sleep(50)
                        ' DoEvents handles this thread's pending messages, so updates sent to the
                        ' form can reach the curve before the count is checked.
                        Application.DoEvents()
                        If linear.CurveList(0).Points.Count >= 10 Then Exit For
                    Next
                End Using
                Run(frm, "cmdOperation_Click", frm, EventArgs.Empty)
                ' Stop is given time to finish before the tabs are checked.
                Threading.Thread.Sleep(300)
                Application.DoEvents()

                Assert.Equal(4, frm.TabControl1.TabPages.Count)
                Assert.True(linear.CurveList(0).Points.Count >= 10)
                Assert.Equal({1.5, 1.75, 0.2}, Enumerable.Range(0, 3).Select(Function(c) Math.Round(linear.CurveList(c).Points(0).Y, 2)))
                frm.TabControl1.SelectedIndex = 1
                Run(frm, "RunPageChangeEvent")
                Assert.Equal(linear.CurveList(0).Points.Count, frm.ZedGraphControl2.GraphPane.CurveList(0).Points.Count)
                frm.TabControl1.SelectedIndex = 2
                Run(frm, "RunPageChangeEvent")
                ' The grid has one row for each plotted point.
                Assert.Equal(linear.CurveList(0).Points.Count, frm.DataGridView1.RowCount - 1)
                ' Columns 2, 3 and 6 hold the offset x and y and the temperature of 25.
                Assert.Equal({"1.500", "1.750", "25"}, {frm.DataGridView1(2, 0).Value, frm.DataGridView1(3, 0).Value, frm.DataGridView1(6, 0).Value})

                ' A silent sensor, whose reads time out, then a port that can't be opened: each ends the
                ' reading with one message, and the window is ready to start again.
                frm.TabControl1.SelectedIndex = 0
                ' On the first pass socat is still running but nothing is sent, so reads time out;
                ' socat is then killed, and on the second pass the port cannot be opened.
                For Each message As String In {"Unable to read from COM Port.", "There was an error accessing the sensor."}
                    Run(frm, "cmdOperation_Click", frm, EventArgs.Empty)
                    Assert.StartsWith(message, Dismiss())
                    PumpUntil(Function() frm.cmdOperation.Text = "Start")
                    ' The reading thread must have ended within a second of the message.
                    Assert.True(CType(Field(frm, "trd"), Threading.Thread).Join(1000))
                    Assert.Equal(4, frm.TabControl1.TabPages.Count)
                    If Not socat.HasExited Then socat.Kill()
                    socat.WaitForExit()
                Next
            Finally
                ' Stops socat when an assertion fails partway through.
                If Not socat.HasExited Then socat.Kill()
            End Try
        End Using
    End Sub

End Class
