' Turns folders of .tsw sensor recordings into per-file tilt summaries and PNG charts held on a
' SensorReading1 object. ProcessReport gathers the main and optional control file paths and runs
' FlagTSWFilesToProcess over both sets. It then runs ProcessReportTSW on the control set before
' the main set. ProcessReportTSW derives a compass bearing and tilt vector for each file, keeps
' the ten largest and passes them to BuildTiltGraphs, which decodes each file's samples, drops
' spikes through GetValidPoints and rotates what is left for plotting. The control pass must come
' first because the main fixed-axis chart overlays the control points kept in
' ControlSensorReadingsList, and the shared dblMaxValue and dblMinValue extremes build up across
' both passes.
Imports System.IO


Partial Public Class TreeSensorProcess
    ''' <summary>
    ''' Detail list for the control folder; ProcessReport replaces it with a new object (ID 2) on
    ''' each call, so no details from an earlier run carry over.
    ''' </summary>
    Dim ControlSensorReading As New TreeSensorLive.ServiceReference1.SensorReading1
    ''' <summary>
    ''' Set by ProcessReport to the folder holding the running assembly; CreateZGraph writes its PNG
    ''' there.
    ''' </summary>
    Dim ReadingDirectory As String
    Dim dteRunning As DateTime


    ''' <summary>
    ''' Holds the rotated control points that BuildTiltGraphs returns during the control pass, and
    ''' is read during the main pass for the fixed-axis chart; it stays Nothing until the control
    ''' pass has run.
    ''' </summary>
    Private ControlSensorReadingsList As ZedGraph.PointPairList
    ''' <summary>
    ''' One point per file, pairing start time plus peak offset with the adjusted vector; it is
    ''' replaced at the start of every ProcessReportTSW call, so after ProcessReport it holds only
    ''' the main set, which CreateSecondGraph plots.
    ''' </summary>
    Private ResultantTiltReadingsList As New ZedGraph.PointPairList
    ''' <summary>
    ''' Cleared together with ResultantTiltReadingsList at the start of each pass, and drawn as bars
    ''' by CreateZGraph.
    ''' </summary>
    Private ZReadingsList As New ZedGraph.PointPairList
    ''' <summary>
    ''' Filled only on the main pass; ProcessReport does not clear it, so repeated runs on one
    ''' instance append to the same temperature series.
    ''' </summary>
    Private TemperatureReadingsList As New ZedGraph.PointPairList

    ''' <summary>
    ''' Both extremes start at 0 and are only widened, in BuildTiltGraphs and
    ''' CreateFirstGraphFixedAxis, never reset by ProcessReport, so the plotted range always
    ''' includes the origin and, by the main pass, also covers the control points.
    ''' </summary>
    Private dblMaxValue As Double 'used to determine maximum values of the graph
    Private dblMinValue As Double 'used to determine minimum values of the grapg

    Private Filedirectory As String

    Private Const CONST_MAX_VECTOR As Double = 1.5
    ''' <summary>
    ''' Largest change in resultant, between a sample and the current comparison base of its group,
    ''' that GetValidPoints allows; a bigger jump marks a spike.
    ''' </summary>
    Private Const CONST_MAX_VECTOR_CHANGE As Double = 0.1
    Private Const CONST_DATAPOINTS_TO_IGNORE As Integer = 5
    Private Const CONST_BACK As Integer = 5
    ''' <summary>
    ''' Fixed top of the Y axis on the tilt-over-time chart, so readings above it fall outside the
    ''' drawn area.
    ''' </summary>
    Private Const CONST_MAX_YAXIS As Double = 1.6
    ''' <summary>
    ''' Largest allowed difference between the mean resultant of the first and of the last 1200
    ''' samples in GetValidPoints before the reading gets the drift marker.
    ''' </summary>
    Private Const BASELINE_VARIANCE As Double = 0.1
    Private Const BASELINE_TEST As Boolean = True


    ''' <summary>
    ''' Samples are judged in groups of this size: the comparison base resets at each group start,
    ''' and a spike replaces the whole group with placeholders.
    ''' </summary>
    Private Const POINTS_TO_GROUP As Integer = 4
#Region "Tilt Graphs"
    ''' <summary>
    ''' Appends a timestamped line to debug.txt in Filedirectory, opening and closing the file on
    ''' each call; any exception is swallowed, so a logging failure does not stop processing.
    ''' </summary>
    Private Sub writedebug(ByVal sMessage As String)
        Try
            Dim sw As StreamWriter = New StreamWriter(File.Open(Filedirectory & "\debug.txt", FileMode.Append))
            sw.WriteLine(Now() & " - " & sMessage)
            sw.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Filters one file's decoded samples in three passes and returns the accepted raw X/Y tilt
    ''' values. Pass one averages X and Y over all samples to give a centre. Pass two pre-flags
    ''' indices around any jump in distance from that centre. Pass three repeats the jump test,
    ''' replaces each spiky group with (0,0) placeholders and collects baseline sums. blnSpike is
    ''' set True on any spike, strSpike gets each spiking index plus a comma, and strBaseLine gets
    ''' the start and end baseline means appended. With no declared return type the list travels as
    ''' Object. An empty dataset returns an empty list.
    ''' </summary>
    Public Function GetValidPoints(ByVal arrDataSet As List(Of Byte()), ByVal iSensorReadingCount As Integer, ByVal FileCounter As Integer, ByRef blnSpike As Boolean, ByRef strSpike As String, ByRef strBaseLine As String)
        Dim writediff As Boolean = False
        Dim includeifnotused As Boolean = True

        Dim x_avg As Double
        Dim y_avg As Double
        Dim z_avg As Double


        Dim x_new As Double
        Dim y_new As Double
        Dim z_new As Double


        Dim x_m1 As Integer
        Dim y_m1 As Integer
        Dim z_m1 As Integer

        Dim x_value As Double
        Dim y_value As Double
        Dim z_value As Double

        Dim resultant As Double


        Dim lastvalidresultant As Double

        Dim countratio As Integer

        Dim lowervariancetotal As Double
        Dim uppervariancetotal As Double
        Dim blsw As StreamWriter
        Dim blstringbuilder As System.Text.StringBuilder
        Dim flaggedIndices As List(Of Integer)

        ' VB treats Nothing as equal to an empty string, so this also runs when Filedirectory was
        ' never set; DirectoryName of a path ending in a backslash is that folder itself, so the
        ' fallback is the folder in the literal.
        If Filedirectory = "" Then
            Dim ScriptPath = System.Reflection.Assembly.GetExecutingAssembly().Location
            Dim ScriptFileInfo = New FileInfo("c:\_temp\Files\")
            Filedirectory = ScriptFileInfo.DirectoryName
        End If

        ' writediff is fixed False above, so the CSV trace of samples and spike rows is only
        ' produced if that flag is changed; blsw and blstringbuilder are touched only under the
        ' same flag.
        If writediff = True Then
            blstringbuilder = New System.Text.StringBuilder
            blsw = New StreamWriter(File.Open(Filedirectory & "\OutputFile.csv", FileMode.Create))
        End If

        Dim mypoints As New ZedGraph.PointPairList
        ' Zero-based sample index within the current pass; it drives the grouping by
        ' POINTS_TO_GROUP and the indices stored in flaggedIndices and strSpike.
        Dim preservecount As Integer = 0
        Dim currentsave As Integer
        ' When non-zero, the index just past the current spiky group; samples before it are
        ' dropped because placeholders already stand in for them.
        Dim avoidspike As Integer = 0
        Dim startrecincrement As Integer = 0
        Dim increasecounter As Integer = 0
        Dim avgnotframed As Double = 0
        lowervariancetotal = 0
        uppervariancetotal = 0
        For Each data_set As Byte() In arrDataSet

            'Raw Data conversion

            'For 8192 code operation 4095 is centre
            '4095 is 0
            '8192 is -35 G
            '0 is +35 G

            'for 4096 operation 2048 is centre
            '2048 is 0
            '4096 is -35G
            '0 is +35G

            'Bm = 8192/3300 * 35/560 * (Den - 2048)
            '(mV) = (P_Value - ZeroG) * Pertetttsomethingormother

            'Gets the 16bit values of the 2 bytes.

            x_m1 = TMS_Functions.combineto13bit(data_set(1), data_set(2))
            ' The two bytes form a 13-bit two's complement value, so anything above 4095 is
            ' negative: 8191 becomes -1 and 4096 becomes -4096.
            If x_m1 > 4095 Then
                x_m1 = x_m1 - 8192
            End If

            y_m1 = TMS_Functions.combineto13bit(data_set(3), data_set(4))
            If y_m1 > 4095 Then
                y_m1 = y_m1 - 8192
            End If

            ' Byte 6 holds Z as a signed 8-bit value: 200 becomes -56.
            z_m1 = CInt(data_set(6))
            If z_m1 > 127 Then
                z_m1 = z_m1 - 256

            End If

            '285 is the sensitivity of 285mV/ degree
            'accuracy is massively increased by averaging the values and only 1 level of conversion occurs.


            'Convert to G

            x_value = Math.Round(x_m1 / 285, 9)
            y_value = Math.Round(y_m1 / 285, 9)
            z_value = Math.Round(z_m1 / 285, 9)


            'add together all values

            x_avg = x_avg + x_value
            y_avg = y_avg + y_value
            z_avg = z_avg + z_value

        Next
        'Work out averages.
        x_new = x_avg / arrDataSet.Count
        ' These means become the origin that each resultant is measured from, so a resultant is a
        ' sample's X/Y distance from the file's average tilt rather than from zero.
        y_new = y_avg / arrDataSet.Count
        z_new = z_avg / arrDataSet.Count
        ' Pre-pass: records indices around each jump, so that the main pass, which cannot look
        ' ahead, also rejects the sample just before a jump.
        flaggedIndices = New List(Of Integer)
        For Each data_set As Byte() In arrDataSet
            countratio = countratio + 1

            'Raw Data conversion


            x_m1 = TMS_Functions.combineto13bit(data_set(1), data_set(2))
            If x_m1 > 4095 Then
                x_m1 = x_m1 - 8192
            End If

            y_m1 = TMS_Functions.combineto13bit(data_set(3), data_set(4))
            If y_m1 > 4095 Then
                y_m1 = y_m1 - 8192
            End If

            'Convert to G

            x_value = Math.Round(x_m1 / 285, 9)
            y_value = Math.Round(y_m1 / 285, 9)

            'get resultant tilt... The length from origin to point

            resultant = Math.Sqrt((x_value - x_new) * (x_value - x_new) + (y_value - y_new) * (y_value - y_new))



            ' compare 4  pointsaverage with previous one
            If preservecount Mod POINTS_TO_GROUP = 0 Then
                ' At each group start (indices 0, 4, 8, ...) the comparison base resets to the
                ' current sample, so a group's first sample compares against itself and cannot
                ' trip the test.
                lastvalidresultant = resultant

            End If

            ' Example: a base of 0.20 and a current value of 0.35 differ by 0.15, above 0.1, so
            ' indices i-1, i and i+1 are flagged and the base stays at 0.20; a difference within
            ' 0.1 moves the base to the current value. The index -1 from the first sample matches
            ' no real index.
            If Math.Abs(Math.Abs(lastvalidresultant) - Math.Abs(resultant)) > CONST_MAX_VECTOR_CHANGE Then

                flaggedIndices.Add(preservecount - 1)
                flaggedIndices.Add(preservecount)
                flaggedIndices.Add(preservecount + 1)

            Else

                lastvalidresultant = resultant
            End If
            preservecount = preservecount + 1
        Next
        ' Resets the per-pass counters for the final pass; the means x_new and y_new are kept.
        preservecount = 0
        lastvalidresultant = 0
        resultant = 0
        currentsave = 0
        For Each data_set As Byte() In arrDataSet
            ' True only when FileCounter equals iSensorReadingCount, which BuildTiltGraphs passes
            ' as its file position and the total detail count. Because preservecount does not
            ' advance in this branch, once it passes Count - 12000 every remaining sample is
            ' skipped: with 20000 samples, indices 0 to 8000 are kept; with exactly 12000 only the
            ' first sample survives, and with fewer none does.
            If iSensorReadingCount = FileCounter And preservecount > arrDataSet.Count - 12000 Then
                'for control card for example it will loop for too long creating unstable baseline.
                ' it will first calculate control files then the others - this often results in values having values otside a wide output range.
            Else
                ' One-based count of samples that got past the trim; the baseline windows are
                ' measured in it.
                currentsave = currentsave + 1

                'Raw Data conversion


                x_m1 = TMS_Functions.combineto13bit(data_set(1), data_set(2))
                If x_m1 > 4095 Then
                    x_m1 = x_m1 - 8192
                End If

                y_m1 = TMS_Functions.combineto13bit(data_set(3), data_set(4))
                If y_m1 > 4095 Then
                    y_m1 = y_m1 - 8192
                End If


                z_m1 = CInt(data_set(6))
                If z_m1 > 127 Then
                    z_m1 = z_m1 - 256
                End If

                'Convert to Counts

                x_value = Math.Round(x_m1 / 285, 9)
                y_value = Math.Round(y_m1 / 285, 9)
                z_value = Math.Round(z_m1 / 285, 9)


                'get resultant tilt... The length from origin to point

                resultant = Math.Sqrt((x_value - x_new) * (x_value - x_new) + (y_value - y_new) * (y_value - y_new))


                ' The first 1200 counted samples feed the start baseline, and those with
                ' currentsave at least Count - 1200 feed the end baseline; because this is an
                ' ElseIf, a sample in both windows (fewer than 2400 samples) counts only toward
                ' the start. Spiky samples are included, since this runs before the spike test.
                If currentsave <= 1200 Then
                    lowervariancetotal = lowervariancetotal + resultant
                ElseIf currentsave >= arrDataSet.Count - 1200 Then
                    uppervariancetotal = uppervariancetotal + resultant
                End If

                ' compare 4  pointsaverage with previous one
                If preservecount Mod POINTS_TO_GROUP = 0 Then
                    ' Same group reset as in the pre-pass.
                    lastvalidresultant = resultant
                    If writediff = True Then
                        blsw.Write(blstringbuilder.ToString)
                    End If
                End If
                ' Samples inside a group already replaced by placeholders add no point; avoidspike
                ' is cleared when preservecount reaches avoidspike - 1, the group's last index.
                If avoidspike > 0 Then

                    If preservecount >= avoidspike - 1 Then
                        avoidspike = 0
                    End If
                Else


                    ' A sample is a spike if it jumps from the group base by more than
                    ' CONST_MAX_VECTOR_CHANGE, or if the pre-pass flagged it as a neighbour of a
                    ' jump.
                    If Math.Abs(Math.Abs(lastvalidresultant) - Math.Abs(resultant)) > CONST_MAX_VECTOR_CHANGE Or flaggedIndices.Contains(preservecount) = True Then
                        strSpike &= (preservecount) & ","
                        startrecincrement = startrecincrement + 1
                        blnSpike = True
                        Dim value1 As Integer
                        ' value1 is the position in the group; the value1 points already added for
                        ' this group are removed and four (0,0) points are added, so the group
                        ' yields exactly POINTS_TO_GROUP placeholders. Example: a spike at index 9
                        ' gives value1 1 and avoidspike 12, removes index 8's point, adds four
                        ' zeros and skips indices 10 and 11. At position 3 nothing is left to
                        ' skip.
                        value1 = preservecount Mod POINTS_TO_GROUP
                        If value1 <> 3 Then
                            avoidspike = preservecount + POINTS_TO_GROUP - value1
                        End If

                        For i As Integer = 1 To value1
                            mypoints.RemoveAt(mypoints.Count - 1)
                        Next


                        'add wierdness so icon shows up.
                        For j As Integer = 1 To POINTS_TO_GROUP
                            ' BuildTiltGraphs treats a (0,0) pair as no offset, so these
                            ' placeholders plot at the origin.
                            mypoints.Add(0, 0)
                            If writediff = True And includeifnotused = True Then

                                blstringbuilder.AppendLine((preservecount - value1 + j) & "," & 0 & ",spike")

                            End If
                        Next

                        increasecounter = 0
                        avgnotframed = 0

                    Else
                        If writediff = True Then
                            blstringbuilder.AppendLine((currentsave) & "," & resultant & ",")

                        End If
                        avoidspike = 0
                        ' The stored point is the raw X/Y value, not its offset from the mean;
                        ' BuildTiltGraphs subtracts the file averages itself.
                        mypoints.Add(x_value, y_value)
                        If Math.Abs(lastvalidresultant - resultant) < CONST_MAX_VECTOR_CHANGE Then
                            avgnotframed = avgnotframed + resultant
                            increasecounter = increasecounter + 1
                        Else

                            increasecounter = 0
                            avgnotframed = 0
                        End If

                        lastvalidresultant = resultant

                    End If
                End If
                preservecount = preservecount + 1
            End If
        Next
        'If average up to and after mean are not within certain ratio then not a good reading.

        strBaseLine = strBaseLine & "start:" & lowervariancetotal / 1200 & ", end:" & uppervariancetotal / 1200
        ' If the start and end baseline means differ by more than BASELINE_VARIANCE, the last
        ' point is swapped for (100, 100) as a drift marker: 0.05 and 0.20 differ by 0.15 and
        ' trigger it. Both totals are divided by 1200 whatever the number of samples actually
        ' summed.
        If Math.Abs(lowervariancetotal / 1200 - uppervariancetotal / 1200) > BASELINE_VARIANCE Then
            mypoints.RemoveAt(mypoints.Count - 1)
            mypoints.Add(100, 100)


        End If
        If writediff = True Then
            blsw.Close()
        End If

        Return mypoints


    End Function
    ''' <summary>
    ''' Loads every .tsw file under strPath, and under strPathControl when that is not empty, into
    ''' fresh detail arrays, replacing whatever MainSensorReading already held, then skims and
    ''' processes both sets. Filedirectory and ReadingDirectory are set to the running assembly's
    ''' folder, so the debug log and the CreateZGraph image land there. MainSensorReading gets ID 1
    ''' and the control reading ID 2.
    ''' </summary>
    Public Sub ProcessReport(ByRef MainSensorReading As TreeSensorLive.ServiceReference1.SensorReading1, ByVal strPath As String, ByVal strPathControl As String)


        Dim dteStart As DateTime = Now()
        Dim ScriptPath = System.Reflection.Assembly.GetExecutingAssembly().Location
        Dim ScriptFileInfo = New FileInfo(ScriptPath)

        ReadingDirectory = ScriptFileInfo.DirectoryName
        Filedirectory = ScriptFileInfo.DirectoryName

        writedebug("Service Version - " & Windows.Forms.Application.ProductVersion)

        ControlSensorReading = New Global.TreeSensorLive.ServiceReference1.SensorReading1

        MainSensorReading.lngSensorReadingID = 1
        ControlSensorReading.lngSensorReadingID = 2

        MainSensorReading.SensorReadingDetails = New Global.TreeSensorLive.ServiceReference1.SensorReadingDetail1() {}
        ControlSensorReading.SensorReadingDetails = New Global.TreeSensorLive.ServiceReference1.SensorReadingDetail1() {}


        For Each SR As String In System.IO.Directory.GetFiles(strPath, "*.tsw", SearchOption.AllDirectories)
            Dim SRDS As New Global.TreeSensorLive.ServiceReference1.SensorReadingDetail1()
            SRDS.FileName = SR
            With MainSensorReading
                ' ReDim Preserve with the current Length as the new upper bound grows the array by
                ' one slot, which the next line fills.
                ReDim Preserve .SensorReadingDetails(.SensorReadingDetails.Length)
                .SensorReadingDetails(.SensorReadingDetails.Length - 1) = SRDS
            End With
        Next
        writedebug("basefile count: " & CStr(MainSensorReading.SensorReadingDetails.Length))

        ' An empty control path leaves ControlSensorReading with an empty array; it still goes
        ' through skimming and processing, which then yield an empty control list.
        If strPathControl <> "" Then
            For Each SR As String In System.IO.Directory.GetFiles(strPathControl, "*.tsw", SearchOption.AllDirectories)
                Dim SRDS As New Global.TreeSensorLive.ServiceReference1.SensorReadingDetail1()
                SRDS.FileName = SR
                With ControlSensorReading
                    ReDim Preserve .SensorReadingDetails(.SensorReadingDetails.Length)
                    .SensorReadingDetails(.SensorReadingDetails.Length - 1) = SRDS
                End With

            Next

        End If
        writedebug("controlfile count: " & CStr(ControlSensorReading.SensorReadingDetails.Length))

        'ProcessControls
        writedebug("Skimming control files")
        ' Both sets are skimmed before either is processed.
        FlagTSWFilesToProcess(ControlSensorReading)

        'Process sensorReadings
        writedebug("Skimming sensor files ")
        FlagTSWFilesToProcess(MainSensorReading)

        'Process control files
        writedebug("Processing control files ")
        ' The control pass must run first: it sets ControlSensorReadingsList and widens the shared
        ' extremes that the main pass's fixed-axis chart uses.
        ProcessReportTSW(ControlSensorReading, True)


        'Process sensorReadings   '
        writedebug("Processing sensor files ")


        ProcessReportTSW(MainSensorReading, False)

        writedebug("Processing report done")
    End Sub


    ''' <summary>
    ''' For each .tsw detail, turns the offset between its raw and average X/Y into a compass
    ''' bearing, an eight-point direction name and a vector length, stores the name and length back
    ''' on the detail, and adds time points to ResultantTiltReadingsList. The ten details with the
    ''' largest AdjustedVector then get a single summary line each, and BuildTiltGraphs is called;
    ''' the control pass keeps its points, while the main pass draws the tilt, fixed-axis, time and
    ''' temperature charts.
    ''' </summary>
    Private Sub ProcessReportTSW(ByRef SensorReading1 As TreeSensorLive.ServiceReference1.SensorReading1, ByVal isControlSensor As Boolean)
        'This reads in all data removing as much bad data as possible
        'it ensures the data is 20 points + 1 point (for recalculations) (hence 4000 points per 200 seconds)

        Dim PPL As New ZedGraph.PointPairList

        Dim strFileName As String = ""
        Dim intLoop As Integer = 1
        Dim thelistsuper As New List(Of SensorReadingDetailLine)
        Dim temppplistsuper As New SensorReadingDetailLine
        Dim validpoint As Boolean = False
        Dim listoferrors As New List(Of Integer)
        ResultantTiltReadingsList = New ZedGraph.PointPairList()
        ZReadingsList = New ZedGraph.PointPairList()

        Dim intMax As Integer = (From SRs In SensorReading1.SensorReadingDetails _
                            Select SRs).Count

        ' Only names ending in .tsw in any case are used, in StartTime order, so the time series
        ' is built in order.
        For Each sr As Global.TreeSensorLive.ServiceReference1.SensorReadingDetail1 In _
                                (From SRDS2 In SensorReading1.SensorReadingDetails() _
                                Where SRDS2.FileName.EndsWith(".tsw", StringComparison.CurrentCultureIgnoreCase) _
                                Select SRDS2 Order By SRDS2.StartTime).ToList

            'OK file is numerically ordered
            'I now want to pass it through the sensorReading software
            Dim X As Double = sr.XAv
            Dim Y As Double = sr.YAv
            Dim Z As Double = sr.ZAv
            Dim ColumnCounter As Integer = 0
            ' Negating XRaw - X gives X - XRaw, so both offsets are average minus raw.
            Dim DX1 As Double = (sr.XRaw - X) * -1
            Dim DY1 As Double = Y - sr.YRaw


            Dim Direction As Double
            ' Each branch measures the bearing clockwise from the positive DY1 axis within its
            ' quadrant and adds the quadrant's start (0, 90, 180 or 270). Example: DX1 1 and DY1
            ' -1 give 45 + 90 = 135.
            If DX1 >= 0 And DY1 >= 0 Then
                Direction = Math.Atan2(DX1, DY1) * 180 / Math.PI
            ElseIf DX1 >= 0 And DY1 < 0 Then
                Direction = Math.Atan2(Math.Abs(DY1), DX1) * 180 / Math.PI + 90
            ElseIf DX1 < 0 And DY1 < 0 Then
                Direction = Math.Atan2(Math.Abs(DX1), Math.Abs(DY1)) * 180 / Math.PI + 180
            Else
                Direction = Math.Atan2(DY1, Math.Abs(DX1)) * 180 / Math.PI + 270
            End If
            ' NorthOffset turns the sensor-relative bearing into a compass bearing before it is
            ' named.
            Direction += sr.NorthOffset
            ' VB Mod keeps the sign of the dividend, so 370 becomes 10 and a negative bearing is
            ' turned up by 360: -30 becomes 330.
            Direction = Direction Mod 360
            If Direction < 0 Then Direction += 360

            ' Tilt size is the straight-line length of the X/Y offset.
            Dim delta As Double = Math.Sqrt((DX1 * DX1) + (DY1 * DY1))


            Dim TR As New Global.TreeSensorLive.ServiceReference1.SensorReadingDetailLine1
            Dim DirectionBr As String = ""


            ' Eight 45-degree sectors centred on the compass points: 135 falls between 112.5 and
            ' 157.5 and reads south east, and anything from 337.5 up wraps back to north.
            If Direction < 22.5 Then
                'North
                DirectionBr = "north"
            ElseIf Direction < 67.5 Then
                'NorthEast
                DirectionBr = "north east"
            ElseIf Direction < 112.5 Then
                'East
                DirectionBr = "east"
            ElseIf Direction < 157.5 Then
                'SouthEast
                DirectionBr = "south east"
            ElseIf Direction < 202.5 Then
                'South
                DirectionBr = "south"
            ElseIf Direction < 247.5 Then
                'SouthWest
                DirectionBr = "south west"
            ElseIf Direction < 292.5 Then
                'West
                DirectionBr = "west"
            ElseIf Direction < 337.5 Then
                'NorthWest
                DirectionBr = "north west"
            Else
                'North
                DirectionBr = "north"
            End If

            Dim dx3 As Double
            Dim dy3 As Double

            ' The quadrant branches rebuild the sine and cosine of the full bearing, so dx3 and
            ' dy3 are the offset rotated by NorthOffset, and the Vector below equals delta up to
            ' rounding.
            If Direction < 90 Then
                dx3 = Math.Sin(Math.PI / 180 * Direction) * delta
                dy3 = Math.Cos(Math.PI / 180 * Direction) * delta

            ElseIf Direction < 180 Then
                Direction = Direction - 90

                dx3 = Math.Cos(Math.PI / 180 * Direction) * delta
                dy3 = Math.Sin(Math.PI / 180 * Direction) * delta * -1

            ElseIf Direction < 270 Then
                Direction = Direction - 180

                dx3 = Math.Sin(Math.PI / 180 * Direction) * delta * -1
                dy3 = Math.Cos(Math.PI / 180 * Direction) * delta * -1
            Else
                Direction = Direction - 270

                dx3 = Math.Cos(Math.PI / 180 * Direction) * delta * -1
                dy3 = Math.Sin(Math.PI / 180 * Direction) * delta

            End If


            TR.XReading = DX1
            TR.YReading = DY1

            TR.Vector = Math.Sqrt((dx3 * dx3) + (dy3 * dy3))
            TR.Direction = DirectionBr
            TR.ZReading = sr.ZRaw - sr.ZAv


            ' IndexOfMaxVector counts samples at 20 per second, the same 20 passed to the decoder
            ' in BuildTiltGraphs, so index 400 lands 20 seconds after StartTime.
            TR.TimeOfReading = CDate(sr.StartTime).AddSeconds(sr.IndexOfMaxVector / 20)

            TR.lngSensorReadingDetailID = sr.lngSensorReadingDetailID

            ' Written back so that the top-ten sorts below and in BuildTiltGraphs can rank details
            ' by it.
            sr.AdjustedVector = TR.Vector
            sr.AdjustedDirection = TR.Direction

            PPL.Add(TR.XReading, TR.YReading)

            Dim TX As ZedGraph.XDate
            TX = New ZedGraph.XDate(TR.TimeOfReading)
            ResultantTiltReadingsList.Add(TX, sr.AdjustedVector)
            Dim intval As Integer
            If sr.AdjustedVector > 0.3 Then
                intval = 3

            End If
            ' Only the main set contributes temperatures.
            If isControlSensor = False Then

                TemperatureReadingsList.Add(TX, sr.Temperature)
            End If
            ColumnCounter = ColumnCounter + 1
            intLoop = intLoop + 1
        Next


        'add tilt points 
        Dim mylist As List(Of Global.TreeSensorLive.ServiceReference1.SensorReadingDetail1)
        ' Details are sorted by AdjustedVector descending and at most ten are kept; each gets its
        ' lines replaced by one line built from its raw values.
        mylist = ((From TR As Global.TreeSensorLive.ServiceReference1.SensorReadingDetail1 In SensorReading1.SensorReadingDetails
                                     Order By TR.AdjustedVector Descending).Take(10).ToList)
        For Each sr As Global.TreeSensorLive.ServiceReference1.SensorReadingDetail1 In mylist
            Dim srdtt As New Global.TreeSensorLive.ServiceReference1.SensorReadingDetailLine1
            srdtt.XReading = sr.XRaw
            srdtt.YReading = sr.YRaw
            srdtt.ZReading = sr.ZRaw
            srdtt.TimeOfReading = CDate(sr.StartTime).AddSeconds(sr.IndexOfMaxVector / 20)
            srdtt.Vector = sr.AdjustedVector
            srdtt.lngSensorReadingDetailID = sr.lngSensorReadingDetailID
            srdtt.Direction = sr.AdjustedDirection

            ' ReDim without Preserve discards any earlier lines and leaves a one-element array.
            ReDim sr.SensorReadingDetailLines(0)
            sr.SensorReadingDetailLines(0) = srdtt
        Next
        ' The control pass only keeps its rotated points. In the main pass its own points feed
        ' both tilt charts, with the control points as the second series on the fixed-axis chart.
        If isControlSensor = True Then
            ControlSensorReadingsList = BuildTiltGraphs(SensorReading1, True)
        Else
            Dim SensorControlsList As New ZedGraph.PointPairList

            SensorControlsList = BuildTiltGraphs(SensorReading1, False)
            CreateFirstGraph(SensorReading1, SensorControlsList)


            CreateFirstGraphFixedAxis(SensorReading1, SensorControlsList, ControlSensorReadingsList)


            CreateSecondGraph(SensorReading1)
            CreateTemperatureGraph(SensorReading1)
        End If



    End Sub
    ''' <summary>
    ''' Takes the ten details with the largest AdjustedVector, reads each file, decodes its samples,
    ''' filters them through GetValidPoints and turns every returned point into a rotated offset
    ''' from that file's averages, collecting the points of all files into one list. Every point
    ''' also widens the shared dblMaxValue and dblMinValue. With no declared return type the list is
    ''' returned as Object. A (100, 100) drift marker from GetValidPoints is handled like a real
    ''' reading, so it lands far from the origin and stretches the shared extremes with it.
    ''' </summary>
    Private Function BuildTiltGraphs(ByVal lSensor As TreeSensorLive.ServiceReference1.SensorReading1, ByVal isControl As Boolean)

        ' Total detail count, passed to GetValidPoints as the reading count; together with
        ' intFileCounter it decides whether the trailing-sample trim applies.
        Dim intMax As Integer = lSensor.SensorReadingDetails.Count()

        Dim top10 As List(Of Global.TreeSensorLive.ServiceReference1.SensorReadingDetail1)
        top10 = ((From TR As Global.TreeSensorLive.ServiceReference1.SensorReadingDetail1 In lSensor.SensorReadingDetails
         Order By TR.AdjustedVector Descending).Take(10).ToList)
        Dim rPPL As New ZedGraph.PointPairList

        Dim intFileCounter As Integer = 1
        Dim myPointCount As Integer = 1

        For Each sr As Global.TreeSensorLive.ServiceReference1.SensorReadingDetail1 In top10


            Dim X As Double = sr.XAv
            Dim Y As Double = sr.YAv
            Dim Z As Double = sr.ZAv


            Dim ColumnCounter As Integer = 0

            ' The file is read as a 256-byte header followed by measurement data filling the rest.
            Dim fs As New FileStream(sr.FileName, FileMode.Open)

            Dim b_informationheader(255) As Byte

            fs.Read(b_informationheader, 0, b_informationheader.Length)

            Dim b_Data(CInt(fs.Length - b_informationheader.Length) - 1) As Byte


            fs.Read(b_Data, 0, b_Data.Length)

            fs.Close()
            Dim dataset As New Generic.List(Of Byte())
            Dim minutes_list As New List(Of Integer)


            ' The decoder gets the data block, offset 0, 20 and the two empty lists;
            ' GetValidPoints then reads bytes 1 to 4 and 6 of each array in dataset.
            TMS_Functions.decodeTMS_Mode4_MeasData(b_Data, 0, 20, dataset, minutes_list)
            Dim DPCounter As Integer = 0
            Dim myptspair As New ZedGraph.PointPairList

            Dim blnDummy As Boolean = False

            Dim DX1 As Double
            Dim DY1 As Double
            Dim dummystring As String = ""
            Dim returnstring As String = ""
            ' THIS IS THE POINT WHERE IT CALCULATES THE TILTS OF GRAPHS

            myptspair = GetValidPoints(dataset, intMax, intFileCounter, blnDummy, dummystring, returnstring)
            ' Each point is offset from the file averages and rotated by NorthOffset with the same
            ' quadrant steps as in ProcessReportTSW.
            For Each pp As ZedGraph.PointPair In myptspair
                ' (0,0) placeholders give a zero offset, so they land on the origin.
                If pp.X = 0 And pp.Y = 0 Then
                    DX1 = 0
                    DY1 = 0
                Else
                    DX1 = (pp.X - sr.XAv) * -1
                    DY1 = sr.YAv - pp.Y

                End If
                Dim Direction As Double
                If DX1 >= 0 And DY1 >= 0 Then
                    Direction = Math.Atan2(DX1, DY1) * 180 / Math.PI
                ElseIf DX1 >= 0 And DY1 < 0 Then
                    Direction = Math.Atan2(Math.Abs(DY1), DX1) * 180 / Math.PI + 90
                ElseIf DX1 < 0 And DY1 < 0 Then
                    Direction = Math.Atan2(Math.Abs(DX1), Math.Abs(DY1)) * 180 / Math.PI + 180
                Else
                    Direction = Math.Atan2(DY1, Math.Abs(DX1)) * 180 / Math.PI + 270
                End If
                Direction += sr.NorthOffset
                Direction = Direction Mod 360

                Dim delta As Double = Math.Sqrt((DX1 * DX1) + (DY1 * DY1))


                Dim TR As New Global.TreeSensorLive.ServiceReference1.SensorReadingDetailLine1


                Dim dx3 As Double
                Dim dy3 As Double
                If Direction < 90 Then

                    dx3 = Math.Sin(Math.PI / 180 * Direction) * delta
                    dy3 = Math.Cos(Math.PI / 180 * Direction) * delta


                ElseIf Direction < 180 Then
                    Direction = Direction - 90

                    dx3 = Math.Cos(Math.PI / 180 * Direction) * delta
                    dy3 = Math.Sin(Math.PI / 180 * Direction) * delta * -1

                ElseIf Direction < 270 Then
                    Direction = Direction - 180


                    dx3 = Math.Sin(Math.PI / 180 * Direction) * delta * -1
                    dy3 = Math.Cos(Math.PI / 180 * Direction) * delta * -1
                Else
                    Direction = Direction - 270

                    dx3 = Math.Cos(Math.PI / 180 * Direction) * delta * -1
                    dy3 = Math.Sin(Math.PI / 180 * Direction) * delta

                End If
                TR.XReading = dx3
                TR.YReading = dy3
                ' Running extremes over both axes, shared by both passes and by both tilt charts.
                If TR.XReading > dblMaxValue Then dblMaxValue = TR.XReading
                If TR.YReading > dblMaxValue Then dblMaxValue = TR.YReading
                If TR.XReading < dblMinValue Then dblMinValue = TR.XReading
                If TR.YReading < dblMinValue Then dblMinValue = TR.YReading


                rPPL.Add(TR.XReading, TR.YReading)
                myPointCount = myPointCount + 1
            Next
            intFileCounter = intFileCounter + 1
        Next

        Return rPPL
    End Function
    ''' <summary>
    ''' Draws the main tilt points as a 320 by 300 scatter. The X and Y ranges are equal, padded by
    ''' a fifth of the extreme span. Rings are added every 0.1 out to the larger Y bound, and the
    ''' PNG bytes are stored in TiltGraphImage. Example: extremes 0.5 and -0.3 give a span of 0.8, a
    ''' padding of 0.16 and axes from -0.46 to 0.66, so rings are drawn from 0.1 up to 0.6.
    ''' </summary>
    Private Sub CreateFirstGraph(ByRef sr As TreeSensorLive.ServiceReference1.SensorReading1, ByVal ReadingsList As ZedGraph.PointPairList)

        'Example from http://www.codeproject.com/Articles/13639/Creating-an-MSChart-ActiveX-control-in-NET
        Dim ImageData As Byte()


        Dim imageLength As Long


        Dim myZedControl As New ZedGraph.ZedGraphControl


        myZedControl.Width = 320
        myZedControl.Height = 300
        Dim myPane As ZedGraph.GraphPane = myZedControl.GraphPane


        myPane.YAxis.MajorGrid.IsZeroLine = True
        myPane.XAxis.MajorGrid.IsZeroLine = True


        myPane.XAxis.Scale.Max = dblMaxValue + (dblMaxValue - dblMinValue) / 5
        myPane.YAxis.Scale.Max = dblMaxValue + (dblMaxValue - dblMinValue) / 5

        myPane.XAxis.Scale.Min = dblMinValue - (dblMaxValue - dblMinValue) / 5
        myPane.YAxis.Scale.Min = dblMinValue - (dblMaxValue - dblMinValue) / 5


        myPane.Border.IsVisible = False
        myPane.Title.Text = ""

        myPane.XAxis.Title.Text = "Tilt E/W (degrees)"
        myPane.YAxis.Title.Text = "Tilt N/S (degrees)"

        Dim myMax As Double = 0
        Dim myGRadius As Double = 0.10

        If myPane.YAxis.Scale.Max > Math.Abs(myPane.YAxis.Scale.Min) Then
            myMax = myPane.YAxis.Scale.Max
        Else
            myMax = Math.Abs(myPane.YAxis.Scale.Min)
        End If

        ' Rings start at 0.1 and step by 0.1 while below the larger Y bound, in the same units as
        ' the axes.
        While myGRadius < myMax
            AddCircle(myPane, myGRadius)
            myGRadius = myGRadius + 0.1
        End While



        Dim myCurve As ZedGraph.LineItem
        myCurve = myPane.AddCurve("", ReadingsList, Drawing.Color.DarkGreen, ZedGraph.SymbolType.Diamond)

        ' AxisChange lays out the axes before the image is rendered; the explicit Min and Max set
        ' above are kept.
        myPane.AxisChange(myZedControl.CreateGraphics)
        myCurve.Symbol.Fill = New ZedGraph.Fill(Color.White)


        myPane.Chart.Fill = New ZedGraph.Fill(Color.White, Color.LightGoldenrodYellow, 45.0F)
        Dim savestream As New System.IO.MemoryStream

        ' GetImage renders the pane to a bitmap, which is saved as PNG into memory and then copied
        ' out as bytes.
        myZedControl.GraphPane.GetImage.Save(savestream, Drawing.Imaging.ImageFormat.Png)

        imageLength = savestream.Length

        ImageData = savestream.ToArray

        sr.TiltGraphImage = ImageData


    End Sub
    ''' <summary>
    ''' Same scatter as CreateFirstGraph, but without rings, with the control points as a red
    ''' series, and stored in TiltGraphImageFixed. Before scaling it widens the shared extremes by
    ''' the control list's X and Y values, and that widening stays in dblMaxValue and dblMinValue
    ''' afterwards. A Nothing or empty control list leaves the range unchanged.
    ''' </summary>
    Private Sub CreateFirstGraphFixedAxis(ByRef sr As TreeSensorLive.ServiceReference1.SensorReading1, ByVal ReadingsList As ZedGraph.PointPairList, Optional ByVal ControlSensorReadingsList As ZedGraph.PointPairList = Nothing)

        'Example from http://www.codeproject.com/Articles/13639/Creating-an-MSChart-ActiveX-control-in-NET
        Dim ImageData As Byte()
        Dim imageLength As Long

        Dim myZedControl As New ZedGraph.ZedGraphControl


        myZedControl.Width = 320
        myZedControl.Height = 300
        Dim myPane As ZedGraph.GraphPane = myZedControl.GraphPane


        myPane.YAxis.MajorGrid.IsZeroLine = True
        myPane.XAxis.MajorGrid.IsZeroLine = True

        'work out maximum values for both control and main list and return
        If ControlSensorReadingsList IsNot Nothing Then
            If ControlSensorReadingsList.Count <> 0 Then
                ' mn holds the Y minimum until it is compared and is then reused for the X
                ' minimum; mx is reused the same way for the maxima.
                Dim mx As Double = ControlSensorReadingsList.Select(Function(CSR) CSR.Y).Max
                Dim mn As Double = ControlSensorReadingsList.Select(Function(CSR) CSR.Y).Min
                If mx > dblMaxValue Then dblMaxValue = mx
                mx = ControlSensorReadingsList.Select(Function(CSR) CSR.X).Max
                If mx > dblMaxValue Then dblMaxValue = mx
                If mn < dblMinValue Then dblMinValue = mn
                mn = ControlSensorReadingsList.Select(Function(CSR) CSR.X).Min
                If mn < dblMinValue Then dblMinValue = mn
            End If
        End If
        myPane.XAxis.Scale.Max = dblMaxValue + (dblMaxValue - dblMinValue) / 5
        myPane.YAxis.Scale.Max = dblMaxValue + (dblMaxValue - dblMinValue) / 5

        myPane.XAxis.Scale.Min = dblMinValue - (dblMaxValue - dblMinValue) / 5
        myPane.YAxis.Scale.Min = dblMinValue - (dblMaxValue - dblMinValue) / 5

        myPane.Border.IsVisible = False
        myPane.Title.Text = ""

        myPane.XAxis.Title.Text = "Tilt E/W (degrees)"
        myPane.YAxis.Title.Text = "Tilt N/S (degrees)"

        Dim myCurve As ZedGraph.LineItem
        myCurve = myPane.AddCurve("", ReadingsList, Drawing.Color.DarkGreen, ZedGraph.SymbolType.Diamond)
        If ControlSensorReadingsList IsNot Nothing Then
            Dim myControlCurve As ZedGraph.LineItem = myPane.AddCurve("", ControlSensorReadingsList, Drawing.Color.Red, ZedGraph.SymbolType.Diamond)
        End If
        myPane.AxisChange(myZedControl.CreateGraphics)
        myCurve.Symbol.Fill = New ZedGraph.Fill(Color.White)
        myPane.Chart.Fill = New ZedGraph.Fill(Color.White, Color.LightGoldenrodYellow, 45.0F)

        Dim savestream As New System.IO.MemoryStream

        myZedControl.GraphPane.GetImage.Save(savestream, Drawing.Imaging.ImageFormat.Png)

        imageLength = savestream.Length

        ImageData = savestream.ToArray

        sr.TiltGraphImageFixed = ImageData


    End Sub

    ''' <summary>
    ''' Each call adds one more unlabelled red curve with no symbols, so every ring shows as its own
    ''' series on the pane.
    ''' </summary>
    Private Sub AddCircle(ByRef myPane As ZedGraph.GraphPane, ByVal dblRadius As Double)

        'This adds circle to the chart and sets the colour too.
        Dim myCurve As ZedGraph.LineItem

        ' RadarPointList spreads its points evenly round a circle, so 20 points at the same value
        ' form a ring, and smoothing rounds off the corners.
        Dim RPL As New ZedGraph.RadarPointList
        For i As Integer = 0 To 19
            RPL.Add(dblRadius, 1)
        Next

        myCurve = myPane.AddCurve("", RPL, Drawing.Color.Red, ZedGraph.SymbolType.None)

        myCurve.Line.IsSmooth = True

        myCurve.Line.SmoothTension = 0.6F
        myCurve.Line.Style = Drawing.Drawing2D.DashStyle.Solid


    End Sub


    ''' <summary>
    ''' Plots each file's adjusted vector against its time of peak as a line, on a date axis
    ''' labelled by day and month, with the Y axis fixed from 0 to CONST_MAX_YAXIS, and stores the
    ''' PNG bytes in ResultantGraphImage. It reads ResultantTiltReadingsList, so it must run after
    ''' the main pass has filled that list.
    ''' </summary>
    Private Sub CreateSecondGraph(ByVal sr As TreeSensorLive.ServiceReference1.SensorReading1)
        Dim ImageData As Byte()
        Dim imageLength As Long

        Dim myZedControl As New ZedGraph.ZedGraphControl


        myZedControl.Width = 680
        myZedControl.Height = 250
        Dim myPane As ZedGraph.GraphPane = myZedControl.MasterPane(0)

        myPane.Border.IsVisible = False
        myPane.Title.Text = ""

        myPane.XAxis.Title.Text = "Tilt Time "
        myPane.YAxis.Title.Text = "Tilt (Degrees)"
        Dim myCurve As ZedGraph.LineItem
        myCurve = myPane.AddCurve("", Me.ResultantTiltReadingsList, Drawing.Color.DarkBlue, ZedGraph.SymbolType.None)

        myPane.XAxis.Type = ZedGraph.AxisType.Date
        myPane.XAxis.Scale.Format = "dd MMM"
        myPane.XAxis.MajorGrid.IsVisible = True

        myPane.YAxis.Scale.Min = 0
        myPane.YAxis.Scale.Max = CONST_MAX_YAXIS

        myPane.AxisChange(myZedControl.CreateGraphics)


        myPane.Chart.Fill = New ZedGraph.Fill(Color.White, Color.LightGoldenrodYellow, 45.0F)

        Dim savestream As New System.IO.MemoryStream

        myZedControl.GraphPane.GetImage.Save(savestream, Drawing.Imaging.ImageFormat.Png)

        imageLength = savestream.Length

        ImageData = savestream.ToArray


        sr.ResultantGraphImage = ImageData


    End Sub

    ''' <summary>
    ''' Plots TemperatureReadingsList against time with an automatically scaled Y axis and stores
    ''' the PNG bytes in TemperatureImage.
    ''' </summary>
    Private Sub CreateTemperatureGraph(ByVal sr As TreeSensorLive.ServiceReference1.SensorReading1)
        Dim ImageData As Byte()
        Dim imageLength As Long
        Dim myZedControl As New ZedGraph.ZedGraphControl


        myZedControl.Width = 680
        myZedControl.Height = 310
        Dim myPane As ZedGraph.GraphPane = myZedControl.MasterPane(0)

        myPane.Border.IsVisible = False
        myPane.Title.Text = ""

        myPane.XAxis.Title.Text = "Time "
        myPane.YAxis.Title.Text = "Temperature (Degrees C)"
        myPane.AddCurve("", Me.TemperatureReadingsList, Drawing.Color.DarkBlue, ZedGraph.SymbolType.None)

        myPane.XAxis.Type = ZedGraph.AxisType.Date
        myPane.XAxis.Scale.Format = "dd MMM"
        myPane.XAxis.MajorGrid.IsVisible = True

        myPane.AxisChange(myZedControl.CreateGraphics)


        myPane.Chart.Fill = New ZedGraph.Fill(Color.White, Color.LightGoldenrodYellow, 45.0F)

        Dim savestream As New System.IO.MemoryStream

        myZedControl.GraphPane.GetImage.Save(savestream, Drawing.Imaging.ImageFormat.Png)

        imageLength = savestream.Length

        ImageData = savestream.ToArray


        sr.TemperatureImage = ImageData


    End Sub


    ''' <summary>
    ''' Draws ZReadingsList as bars on a date axis and saves the image straight to
    ''' ResultantGraphZ.png, overwriting any earlier file, instead of returning bytes.
    ''' </summary>
    Private Sub CreateZGraph(ByVal lngSensorReadingID As Integer)
        'Example from http://www.codeproject.com/Articles/13639/Creating-an-MSChart-ActiveX-control-in-NET

        Dim myZedControl As New ZedGraph.ZedGraphControl


        myZedControl.Width = 680
        myZedControl.Height = 310
        Dim myPane As ZedGraph.GraphPane = myZedControl.MasterPane(0)


        myPane.Title.Text = "Resultant Tilt vs Time (Z axis)"
        myPane.XAxis.Title.Text = "Tilt Time"
        myPane.YAxis.Title.Text = "Tilt (Degrees)"
        Dim myCurve As ZedGraph.BarItem
        myCurve = myPane.AddBar("", Me.ZReadingsList, Drawing.Color.DarkBlue)

        myPane.XAxis.Type = ZedGraph.AxisType.Date
        myPane.XAxis.Scale.Format = "dd MMM"
        myPane.XAxis.MajorGrid.IsVisible = True

        myPane.AxisChange(myZedControl.CreateGraphics)


        myPane.Chart.Fill = New ZedGraph.Fill(Color.White, Color.LightGoldenrodYellow, 45.0F)
        ' The path depends on ReadingDirectory, which is only set once ProcessReport has run.
        myZedControl.GraphPane.GetImage.Save(ReadingDirectory & "\ResultantGraphZ.png", Drawing.Imaging.ImageFormat.Png)
        Dim newFile As New FileInfo(ReadingDirectory & "\ResultantGraphZ.png")

    End Sub
#End Region

End Class
