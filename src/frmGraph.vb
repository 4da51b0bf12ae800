Imports System.IO.Ports
Imports System.Threading
Imports System.IO
Imports System.Text

Public Class frmGraph

    ''' <summary>
    ''' One sample as stored in objRecords. MSDifference holds elapsed seconds, not milliseconds:
    ''' live samples take it from dteRunning, and loaded files step it by 0.05 per sample. RValue is
    ''' filled only by the file loader, because displays recompute the resultant from X and Y.
    ''' </summary>
    Private Structure SensorRecord
        Dim DataDate As Date
        Dim MSDifference As Double
        Dim XValue As Double
        Dim YValue As Double
        Dim ZValue As Double
        Dim RValue As Double
        Dim Temp As Integer
    End Structure
    Private arrDataSet As New List(Of Byte())
    ''' <summary>
    ''' Values must match the page order in TabControl1, because RunPageChangeEvent casts
    ''' SelectedIndex straight to this enum.
    ''' </summary>
    Private Enum TabState
        Resultant = 0
        Tilt = 1
        Data = 2
        Convert = 3
    End Enum
    ''' <summary>
    ''' Start time of a live run. Each sample's elapsed seconds is measured from it, and a resumed
    ''' read after a tab change keeps it so the time axis carries on.
    ''' </summary>
    Private dteRunning As Date
    ''' <summary>
    ''' Stop flag shared by the UI thread and the reader thread. It starts True so that no read loop
    ''' runs until startreading clears it, and closing the form sets it so the loop ends.
    ''' </summary>
    Private _blnExit As Boolean = True
    Private WithEvents port As System.IO.Ports.SerialPort
    Private myPane As ZedGraph.GraphPane
    Private myPaneTilt As ZedGraph.GraphPane
    Private trd As System.Threading.Thread
    Private _strCom As String = ""
    ''' <summary>
    ''' Upper bound on stored records and on points per curve; once it is passed, the oldest entry
    ''' is dropped.
    ''' </summary>
    Private _intgraphPoints As Integer = 18000
    Private _intState As TabState = TabState.Resultant
    Private dblMin As Double = 0
    Private dblMax As Double = 0
    Private dblMinLinear As Double = 0
    Private dblMaxLinear As Double = 0
    Private dblAdjustX As Double = 0
    Private dblAdjustY As Double = 0
    Dim objRecords As New List(Of SensorRecord)
    ''' <summary>
    ''' Outcome of the jump filter in extractvalues for the latest sample; only accepted samples are
    ''' plotted.
    ''' </summary>
    Private _blnGoodRecord As Boolean
    ''' <summary>
    ''' Count of consecutive samples rejected by the jump filter; it is reset only when a sample
    ''' falls within range of the last stored one.
    ''' </summary>
    Private iFailed As Integer = 0
    Private _sPathConverted As String = ""
    Private _sPathOriginal As String = ""
    Private reportfilespath As String = ""
    Private reportfilespathControl As String = ""
    Private _ImageSensor() As Byte
    Private _ImageTree() As Byte

    Private Sub frmGraph_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        _blnExit = True
    End Sub

    Private Sub frmGraph_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim ports As String()
        Try
            lblVersion.Text = "Version:" & Application.ProductVersion

            ' The logo is hidden on narrow windows so it does not crowd the controls.
            If Me.Width < 1200 Then
                pctLogoTreesensor.Visible = False
            End If
            ports = SerialPort.GetPortNames

            i = 0
            For Each port1 In ports
                cboCOMPort.Items.Add(port1)
                i += 1
            Next
            If i > 0 Then
                cboCOMPort.SelectedIndex = 0
            End If
            ' The single tilt range entry gives a symmetric window, so an entry of 5 sets the tilt
            ' axes to -5..5.
            dblMin = CDbl(txtTiltRange.Text) * -1
            dblMax = CDbl(txtTiltRange.Text)
            dblMinLinear = CDbl(txtMin.Text)
            dblMaxLinear = CDbl(txtMax.Text)

            ' The curves must exist before setaxisRange and the later handlers index into them.
            setgraphinfo()

            setaxisRange()
            resizeform()
        Catch ex As Exception
            MsgBox("There was an error:" & ex.Message)
        End Try
        Try
            Dim strLICPath As String = ""
            Dim strLICContent As String
            ' A com.lic file enables all features. A std.lic file hides the Z option and the
            ' Conversion tab. With neither file, the license dialog is shown.
            If File.Exists(Application.StartupPath & "\com.lic") Then
                strLICPath = Application.StartupPath & "\com.lic"
            ElseIf File.Exists(Application.StartupPath & "\std.lic") Then
                strLICPath = Application.StartupPath & "\std.lic"
                'conversion and multiaxials cant be used with this license
                chkz.Visible = False
                TabControl1.TabPages.Remove(tabConversion)
            Else
                frmLicense.StartPosition = FormStartPosition.CenterParent
                frmLicense.ShowDialog()
            End If
            ' If neither file was found the path is still empty, so the reader throws and the
            ' error message below is shown.
            Dim sr As StreamReader = New StreamReader(strLICPath, True)
            strLICContent = sr.ReadToEnd()
            sr.Close()
            ' The expected key is an uppercase hash of this machine's MAC hash combined with a
            ' fixed salt hash. The file content must match it exactly, so even a trailing newline
            ' in the file fails the check.
            Dim myMACADDress = UCase(Functions.getMD5Hash(Functions.GetMACAddress()))
            Dim ts = UCase(Functions.getMD5Hash(myMACADDress & Functions.getMD5Hash("LICENSE_SALT_PLACEHOLDER")))
            If ts <> strLICContent Then
                frmLicense.StartPosition = FormStartPosition.CenterParent
                frmLicense.ShowDialog()
            Else
                ' means we are correctly registered
            End If
        Catch ex As Exception
            MsgBox("Error accessing your key.  Details :" & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Redraws are driven by this timer rather than by each sample, so the drawing rate stays
    ''' independent of the serial rate. Only the two graph tabs are redrawn.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If _intState = TabState.Tilt Or _intState = TabState.Resultant Then
            RefreshGraph()
        End If
    End Sub


    ''' <summary>
    ''' Starts a live read on a background thread. blnResume keeps the existing start time, so a
    ''' read restarted after a tab change continues the same time axis.
    ''' </summary>
    Private Sub startreading(Optional blnResume As Boolean = False)
        ' While reading, only the Resultant and Tilt pages stay, so the selected index can only be
        ' 0 or 1. endReadProcess adds both pages back.
        TabControl1.TabPages.Remove(tabData)
        TabControl1.TabPages.Remove(tabConversion)

        _blnGoodRecord = True
        If blnResume = False Then
            dteRunning = Now
        End If

        _strCom = cboCOMPort.SelectedItem.ToString

        ' Waits for any earlier reader thread to leave its loop and close the port before a new
        ' one opens it. This can block for up to the 3 second read timeout.
        If Not trd Is Nothing Then trd.Join()
        _blnExit = False
        trd = New System.Threading.Thread(AddressOf Me.RunGraph)
        ' A background thread does not keep the process alive if the form closes while it is
        ' reading.
        trd.IsBackground = True
        trd.Start()

        cboCOMPort.Enabled = False
        cmdReadSensor.Enabled = False

        cmdEndRead.Enabled = True
        Timer1.Enabled = True
        cmdExport.Enabled = False

    End Sub

    ''' <summary>
    ''' Timer1.Enabled serves as the "reading" flag. Starting clears all earlier data first, and
    ''' stopping also enables file loading again.
    ''' </summary>
    Private Sub StartEndOperation()
        If Timer1.Enabled = True Then
            cmdDataLoad.Enabled = True
            endReadProcess()
            cmdOperation.Text = "Start"
            cmdOperation.BackColor = Color.Green
        Else
            cmdDataLoad.Enabled = False
            ClearData()
            startreading()
            cmdOperation.Text = "Stop"
            cmdOperation.BackColor = Color.Red
        End If
    End Sub

    Private Sub cmdOperation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOperation.Click
        lblFilesDisplayed.Text = ""
        ToolTip1.SetToolTip(lblFilesDisplayed, "")
        StartEndOperation()
    End Sub

    Private Sub cmdReadSensor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReadSensor.Click
        startreading()
    End Sub

    Private Sub cmdEndRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEndRead.Click
        endReadProcess()
    End Sub
    ''' <summary>
    ''' Stopping only sets the flag; the reader thread closes the port itself once its current read
    ''' returns.
    ''' </summary>
    Private Sub endReadProcess()
        Timer1.Enabled = False
        cmdReadSensor.Enabled = True
        cmdEndRead.Enabled = False
        _blnExit = True

        cmdExport.Enabled = True
        cboCOMPort.Enabled = True

        TabControl1.TabPages.Add(tabData)
        TabControl1.TabPages.Add(tabConversion)

    End Sub


    ''' <summary>
    ''' Reader thread body. It opens the port, then loops: it sleeps, reads up to 26 bytes and scans
    ''' them for a frame. The 7 payload bytes of the first frame found are handed to extractvalues
    ''' on the UI thread. Other frames in the same read are dropped.
    ''' </summary>
    Private Sub RunGraph()
        Dim inData(25) As Byte
        Dim myDataTemp As Byte()
        Dim intFailedReadCount As Integer
        Dim intRead As Integer

        Try

            ' Port preparation from an external helper, done before the port is opened.
            SerialPortTester.SerialPortFixer.Execute(_strCom)

            port = New SerialPort(_strCom)

            With port
                .BaudRate = 115200                      ' set the baud rate
                .DataBits = 8                           ' set data bits to 8 (the part I need to mod for other configs)
                .StopBits = StopBits.One                ' compat w/older versions of VB6
                .Parity = Parity.None                   ' None
                .Handshake = Handshake.RequestToSend    ' rts hardware handshake, assumed enabled on sensor
                .WriteTimeout = 3000                    ' in milliseconds
                .ReadTimeout = 3000                     ' in milliseconds
                .Open()                                 ' open the com port
            End With
        Catch ex As Exception
            ' If the port cannot be opened, the exit flag skips the loop below. StartEndOperation,
            ' posted to the UI thread, puts the buttons back into the stopped state.
            MsgBox("There was an error accessing the sensor.  Please check the port selected, check sensor is plugged in, check TMS is turned on and try again.")
            _blnExit = True
            Me.BeginInvoke(New MethodInvoker(AddressOf StartEndOperation))
        End Try

        intFailedReadCount = 0

        While Not _blnExit

            Try
                ' arrDataSet is rebuilt on every pass but read nowhere in this form.
                arrDataSet = Nothing
                arrDataSet = New List(Of Byte())

                Thread.Sleep(50)

                Try
                    intRead = port.Read(inData, 0, inData.Length)
                    intFailedReadCount = 0
                Catch ex As Exception
                    intRead = 0
                    If intFailedReadCount >= 2 Then
                        MsgBox("Unable to read from COM Port.  Please check all cables and try again. Error detail : " & ex.Message)
                        _blnExit = True
                        Me.BeginInvoke(New MethodInvoker(AddressOf StartEndOperation))
                    End If
                    intFailedReadCount = intFailedReadCount + 1
                End Try

                ' A frame is 13 bytes: 2, 128, 2, 1, then 7 payload bytes, one more byte, and 3 as
                ' terminator. Stopping at intRead - 13 keeps index i + 12 inside the bytes
                ' actually read.
                For i = 0 To intRead - 13
                    If inData(i) = 2 And inData(i + 1) = 128 And inData(i + 2) = 2 And inData(i + 3) = 1 And inData(i + 12) = 3 Then
                        ReDim myDataTemp(6)
                        Array.Copy(inData, i + 4, myDataTemp, 0, myDataTemp.Length)
                        ' extractvalues touches graphs and the grid, so it is posted to the UI
                        ' thread instead of being called here.
                        If Not _blnExit Then Me.BeginInvoke(New Action(Of Byte())(AddressOf extractvalues), New Object() {myDataTemp})
                        Exit For
                    End If
                Next
            Catch ex As Exception
                MsgBox("Error decoding stream data.  Detail: " & ex.Message)
            End Try
        End While

        ' This also runs when Open failed after the port object was created.
        If Not port Is Nothing Then
            port.Close()
            port = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Builds a value from b2 as the low byte plus bits 0 to 5 of b1 as bits 8 to 13. For example,
    ''' b1 = 1 and b2 = 29 give 256 + 29 = 285, which the callers scale to 1.000 degree.
    ''' </summary>
    Private Function combineto13bit(ByVal b1 As Byte, ByVal b2 As Byte) As Integer
        Dim i As Integer
        Dim myval As Integer
        myval = CInt(b2)
        For i = 0 To 5
            If ExamineBit(b1, i) = True Then
                myval = myval Or 2 ^ (i + 8)
            End If
        Next
        Return myval
    End Function


    ''' <summary>
    ''' Returns CInt of a Boolean, so a set bit gives -1 and a clear bit gives 0. Comparing the
    ''' result with True in combineto13bit works because True also converts to -1.
    ''' </summary>
    Function ExamineBit(ByVal [Byte] As Integer, ByVal Bit As Integer) As Integer
        Dim Mask As Integer
        Mask = CInt(2 ^ Bit)
        Return CInt(([Byte] And Mask) > 0)
    End Function

    ''' <summary>
    ''' Runs on the UI thread for each frame payload. Byte 0 is temperature, bytes 1 and 2 are X,
    ''' bytes 3 and 4 are Y, and byte 6 is Z. It filters sudden jumps, stores the record and feeds
    ''' the active view.
    ''' </summary>
    Private Sub extractvalues(ByVal itm() As Byte)
        Dim objTilt As New SensorRecord

        Try
            Dim dteNow As Date = Now
            Dim seconds As TimeSpan = dteNow.Subtract(dteRunning)

            Dim dblms As Double = seconds.TotalSeconds
            Dim dblTemp As Double = itm(0)

            Dim intx As Integer = combineto13bit(itm(1), itm(2))
            ' Values above 4095 are treated as negative by subtracting 8192. For example, 8191
            ' becomes -1, and -1/285 rounds to -0.004.
            If intx > 4095 Then
                intx = intx - 8192
            End If

            Dim dblX As Double = Math.Round(intx / 285, 3)

            Dim inty As Integer = combineto13bit(itm(3), itm(4))
            If inty > 4095 Then
                inty = inty - 8192
            End If


            Dim dblY As Double = Math.Round(inty / 285, 3)

            ' Z is a single signed byte, so 200 becomes -56, which scales to -0.196.
            Dim intz As Integer = CInt(itm(6))
            If intz > 127 Then
                intz = intz - 256
            End If

            Dim dblz As Double = Math.Round(intz / 285, 3)

            ' The user offsets are applied before storing, so stored records already carry them
            ' and later offset changes do not affect them.
            dblX += dblAdjustX
            dblY += dblAdjustY

            With objTilt
                .DataDate = dteNow
                .MSDifference = dblms
                .XValue = dblX
                .YValue = dblY
                .ZValue = dblz
                .Temp = CInt(dblTemp)
            End With

            If objRecords.Count > 0 Then
                Dim objRecord As SensorRecord
                objRecord = objRecords.Item(objRecords.Count - 1)

                ' Jump filter. A sample is kept when both X and Y are within 3 of the last stored
                ' sample. Otherwise it is dropped, unless it is the third consecutive outlier,
                ' which is then accepted as a real change in level.
                If Math.Abs(objTilt.XValue - objRecord.XValue) < 3 And Math.Abs(objTilt.YValue - objRecord.YValue) < 3 Then
                    objRecords.Add(objTilt)
                    _blnGoodRecord = True
                    iFailed = 0
                Else
                    iFailed += 1
                    If iFailed >= 3 Then
                        objRecords.Add(objTilt)
                        _blnGoodRecord = True
                    Else
                        _blnGoodRecord = False
                    End If
                End If
            Else
                objRecords.Add(objTilt)
                _blnGoodRecord = True
            End If


            If _blnGoodRecord Then

                ' Removing one entry per added one keeps the list at no more than _intgraphPoints
                ' once it is full.
                If objRecords.Count > _intgraphPoints Then
                    objRecords.RemoveAt(0)
                End If
                Dim R As Double = resultantCalc(dblX, dblY)

                ' Only the visible tab is fed. The other views are rebuilt from objRecords by
                ' RunPageChangeEvent when their tab is selected.
                Select Case _intState
                    Case TabState.Tilt
                        myPaneTilt.CurveList.Item(0).AddPoint(dblX, dblY)
                        If myPaneTilt.CurveList.Item(0).Points.Count > _intgraphPoints Then
                            myPaneTilt.CurveList.Item(0).RemovePoint(0)
                        End If
                        UpdateGraph()
                    Case TabState.Resultant
                        myPane.CurveList.Item(0).AddPoint(dblms, dblX)
                        myPane.CurveList.Item(1).AddPoint(dblms, dblY)
                        myPane.CurveList.Item(2).AddPoint(dblms, dblz)
                        myPane.CurveList.Item(3).AddPoint(dblms, R)
                        ' All four resultant curves get a point per sample, so checking the count
                        ' of the first curve trims all four together.
                        If myPane.CurveList.Item(0).Points.Count > _intgraphPoints Then
                            myPane.CurveList.Item(0).RemovePoint(0)
                            myPane.CurveList.Item(1).RemovePoint(0)
                            myPane.CurveList.Item(2).RemovePoint(0)
                            myPane.CurveList.Item(3).RemovePoint(0)
                        End If
                        UpdateGraph()
                    Case TabState.Data
                        ' Live rows show raw unrounded values, while rows replayed by
                        ' RunPageChangeEvent are formatted to 3 decimals.
                        UpdateDatagridView(New String() {dteNow, Format(dblms, "0.00"), dblX, dblY, dblz, R, dblTemp})
                    Case TabState.Convert
                End Select

            End If

        Catch ex As Exception
            ' Errors raised after stopping are not shown.
            If _blnExit = False Then
                MsgBox("An error occurred.  " & ex.Message)

            End If
        End Try

    End Sub
    ''' <summary>
    ''' AxisChange recomputes scales from the current points before the control is repainted.
    ''' </summary>
    Private Sub RefreshGraph()
        If _intState = TabState.Resultant Then
            ZedGraphControl1.AxisChange()
            ZedGraphControl1.Refresh()
        ElseIf _intState = TabState.Tilt Then
            ZedGraphControl2.AxisChange()
            ZedGraphControl2.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Only the pane of the active tab is rescaled. The other pane is rescaled by
    ''' RunPageChangeEvent when its tab becomes active.
    ''' </summary>
    Private Sub setaxisRange()
        If _intState = TabState.Tilt Then
            If chkAutoScaleTilt.Checked Then
                myPaneTilt.XAxis.Scale.MaxAuto = True
                myPaneTilt.XAxis.Scale.MinAuto = True
                myPaneTilt.YAxis.Scale.MaxAuto = True
                myPaneTilt.YAxis.Scale.MinAuto = True
            Else
                myPaneTilt.XAxis.Scale.Max = dblMax
                myPaneTilt.XAxis.Scale.Min = dblMin
                myPaneTilt.YAxis.Scale.Max = dblMax
                myPaneTilt.YAxis.Scale.Min = dblMin
            End If
            RefreshGraph()

        ElseIf _intState = TabState.Resultant Then
            If chkAutoScaleLinear.Checked Then
                myPane.YAxis.Scale.MaxAuto = True
                myPane.YAxis.Scale.MinAuto = True
            Else
                myPane.YAxis.Scale.Max = dblMaxLinear
                myPane.YAxis.Scale.Min = dblMinLinear
            End If
            RefreshGraph()
        End If
    End Sub
    ''' <summary>
    ''' Curve order on the time pane is X, Y, Z, R at indices 0 to 3, and the other methods index
    ''' the curves by that position. The tilt pane has one curve at index 0 that plots X against Y.
    ''' </summary>
    Private Sub setgraphinfo()
        'Tilt pane
        myPane = ZedGraphControl1.GraphPane
        Dim list As New ZedGraph.PointPairList
        Dim list1 As New ZedGraph.PointPairList
        Dim list2 As New ZedGraph.PointPairList
        Dim list3 As New ZedGraph.PointPairList


        Dim myCurveX As ZedGraph.LineItem = myPane.AddCurve("X", list, Color.Blue, ZedGraph.SymbolType.None)
        Dim myCurveY As ZedGraph.LineItem = myPane.AddCurve("Y", list1, Color.Red, ZedGraph.SymbolType.None)
        Dim myCurveZ As ZedGraph.LineItem = myPane.AddCurve("Z", list2, Color.Green, ZedGraph.SymbolType.None)
        Dim myCurveR As ZedGraph.LineItem = myPane.AddCurve("R", list3, Color.Black, ZedGraph.SymbolType.None)

        ' Z and R start hidden, in step with CheckVisiblePlots, which maps chkz and chkResultant
        ' to these curves.
        myCurveZ.IsVisible = False
        myCurveR.IsVisible = False

        ' Set the titles and axis labels
        myPane.Title.Text = "Tilt"
        myPane.XAxis.Title.Text = "t(s) from start"
        myPane.YAxis.Title.Text = "Tilt (degrees)"

        myPane.YAxis.Scale.Format = "F2"
        myPane.XAxis.Scale.Format = "F2"


        'Tilt pane
        myPaneTilt = ZedGraphControl2.GraphPane

        Dim listT As New ZedGraph.PointPairList

        Dim myCurveT As ZedGraph.LineItem = myPaneTilt.AddCurve("", listT, Color.DarkGreen, ZedGraph.SymbolType.Diamond)

        myPaneTilt.YAxis.MajorGrid.IsZeroLine = True
        myPaneTilt.XAxis.MajorGrid.IsZeroLine = True
        ' Set the titles and axis labels
        myPaneTilt.Title.Text = "Tilt Magnitude and Direction"
        myPaneTilt.XAxis.Title.Text = "Tilt E/W (degrees)"
        myPaneTilt.YAxis.Title.Text = "Tilt N/S (degrees)"

        myPaneTilt.YAxis.Scale.Format = "F2"
        myPaneTilt.XAxis.Scale.Format = "F2"
    End Sub

    Private Sub chkX_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkX.CheckedChanged, chkz.CheckedChanged, chkY.CheckedChanged, chkResultant.CheckedChanged
        CheckVisiblePlots()
    End Sub
    ''' <summary>
    ''' Check boxes map to curve indices 0 to 3 on the time pane. The guards cover events raised
    ''' before setgraphinfo has built the curves.
    ''' </summary>
    Private Sub CheckVisiblePlots()
        If Not myPane Is Nothing AndAlso myPane.CurveList.Count > 0 Then
            myPane.CurveList.Item(0).IsVisible = chkX.Checked
            If myPane.CurveList.Count > 1 Then
                myPane.CurveList.Item(1).IsVisible = chkY.Checked
                myPane.CurveList.Item(2).IsVisible = chkz.Checked
                myPane.CurveList.Item(3).IsVisible = chkResultant.Checked
            End If
        End If
    End Sub
    Delegate Sub UpdateGraphDelegate()
    ''' <summary>
    ''' Only re-posts itself when called off the UI thread and draws nothing; repainting is done by
    ''' Timer1_Tick through RefreshGraph.
    ''' </summary>
    Public Sub UpdateGraph()
        If Me.InvokeRequired Then
            Dim d As New UpdateGraphDelegate(AddressOf UpdateGraph)
            Me.BeginInvoke(d)

        End If
    End Sub
    Delegate Sub UpdateDatagridViewDelegate(ByVal list As String())
    Public Sub UpdateDatagridView(ByVal list As String())
        If Me.InvokeRequired Then
            Dim d As New UpdateDatagridViewDelegate(AddressOf UpdateDatagridView)
            Me.BeginInvoke(d, New Object() {list})
        Else
            ' Inserts before the last row, which is the grid's new-row placeholder, so data stays
            ' above it.
            DataGridView1.Rows.Insert(DataGridView1.RowCount - 1, list)
        End If
    End Sub
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        RunPageChangeEvent()
    End Sub

    ''' <summary>
    ''' Handles a tab change. It stops any live read and waits briefly, then clears the newly
    ''' selected view and refills it from objRecords. It then rescales graphs and resumes reading
    ''' with the original start time. Selecting Convert does not resume reading.
    ''' </summary>
    Private Sub RunPageChangeEvent()
        Dim blnStart As Boolean = False
        If _blnExit = False Then
            blnStart = True
            Me.endReadProcess()
            ' Gives the reader thread a moment to see the exit flag before the view is rebuilt.
            Thread.Sleep(200)
        End If

        ' Relies on tab page order matching TabState values.
        _intState = CType(TabControl1.SelectedIndex, TabState)

        If Not myPane Is Nothing Then
            Select Case _intState
                Case TabState.Resultant
                    myPane.CurveList.Item(0).Clear()
                    myPane.CurveList.Item(1).Clear()
                    myPane.CurveList.Item(2).Clear()
                    myPane.CurveList.Item(3).Clear()

                Case TabState.Tilt
                    myPaneTilt.CurveList.Item(0).Clear()
                Case TabState.Data
                    DataGridView1.Rows.Clear()
                Case TabState.Convert
                    blnStart = False

            End Select

            Dim i As Integer
            For i = 0 To objRecords.Count - 1
                Dim objRec As SensorRecord = objRecords.Item(i)

                Dim dblms As Double = objRec.MSDifference

                Dim dblX As Double = objRec.XValue
                Dim dblY As Double = objRec.YValue
                Dim dblz As Double = objRec.ZValue
                Dim R As Double = resultantCalc(dblX, dblY)

                Select Case _intState
                    Case TabState.Resultant
                        myPane.CurveList.Item(0).AddPoint(dblms, dblX)
                        myPane.CurveList.Item(1).AddPoint(dblms, dblY)
                        myPane.CurveList.Item(2).AddPoint(dblms, dblz)
                        myPane.CurveList.Item(3).AddPoint(dblms, R)
                    Case TabState.Tilt
                        myPaneTilt.CurveList.Item(0).AddPoint(dblX, dblY)
                    Case TabState.Data
                        UpdateDatagridView(New String() {objRec.DataDate, Format(dblms, "0.00"), FormatNumber(dblX, 3), FormatNumber(dblY, 3), FormatNumber(dblz, 3), FormatNumber(R, 3), objRec.Temp})
                    Case TabState.Convert
                End Select
            Next
            ' Scaling is applied after all points are added, so automatic scaling sees the full
            ' replayed data.
            If _intState = TabState.Resultant Or _intState = TabState.Tilt Then
                setaxisRange()
            End If
            If blnStart = True Then
                startreading(True)
            End If
        End If
    End Sub



    Private Sub frmGraph_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        resizeform()
    End Sub


    ''' <summary>
    ''' Sizes are offsets from the window size. The tilt graph's width is set from its height so its
    ''' plot stays square.
    ''' </summary>
    Private Sub resizeform()
        TabControl1.Width = Me.Width - 32
        TabControl1.Height = Me.Height - 175

        ZedGraphControl1.Height = TabControl1.Height - 35
        ZedGraphControl2.Height = ZedGraphControl1.Height
        ZedGraphControl1.Width = TabControl1.Width - 20
        ZedGraphControl2.Width = ZedGraphControl1.Height
        DataGridView1.Height = ZedGraphControl1.Height

    End Sub

    ''' <summary>
    ''' Offsets affect only samples stored after the change, live or loaded, because stored records
    ''' already include the offset in force when they were added.
    ''' </summary>
    Private Sub txtAdjustX_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAdjustY.ValueChanged, txtAdjustX.ValueChanged
        If IsNumeric(txtAdjustX.Value) Then
            dblAdjustX = CDbl(txtAdjustX.Value)
        End If
        If IsNumeric(txtAdjustY.Text) Then
            dblAdjustY = Convert.ToDouble(txtAdjustY.Value)
        End If
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        ClearData()
    End Sub

    ''' <summary>
    ''' Clears the record list and every view, so later tab changes have nothing to replay.
    ''' </summary>
    Private Sub ClearData()
        objRecords.Clear()

        myPaneTilt.CurveList.Item(0).Clear()
        RefreshGraph()

        myPane.CurveList.Item(0).Clear()
        myPane.CurveList.Item(1).Clear()
        myPane.CurveList.Item(2).Clear()
        myPane.CurveList.Item(3).Clear()
        RefreshGraph()

        DataGridView1.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Shared by the check box and both limit boxes. Non-numeric text keeps the previous limit, and
    ''' the pane check skips events raised before Load has built the graphs.
    ''' </summary>
    Private Sub chkAutoScaleLinear_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoScaleLinear.CheckedChanged, txtMin.TextChanged, txtMax.TextChanged
        txtMax.Enabled = Not chkAutoScaleLinear.Checked
        txtMin.Enabled = Not chkAutoScaleLinear.Checked
        If Not myPaneTilt Is Nothing Then
            If IsNumeric(txtMin.Text) Then
                dblMinLinear = CDbl(txtMin.Text)
            End If
            If IsNumeric(txtMax.Text) Then
                dblMaxLinear = CDbl(txtMax.Text)
            End If
            setaxisRange()
        End If

    End Sub
    ''' <summary>
    ''' Non-numeric range text keeps the previous range, so the axes change only once a number is
    ''' entered.
    ''' </summary>
    Private Sub Tilt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoScaleTilt.CheckedChanged, txtTiltRange.TextChanged
        txtTiltRange.Enabled = Not chkAutoScaleTilt.Checked
        If Not myPaneTilt Is Nothing Then
            If IsNumeric(txtTiltRange.Text) Then
                dblMin = CDbl(txtTiltRange.Text) * -1
                dblMax = CDbl(txtTiltRange.Text)
            End If
            setaxisRange()
        End If
    End Sub

    ''' <summary>
    ''' Writes the grid as unquoted comma-separated rows with no header. The loop stops at RowCount
    ''' - 2 to skip the new-row placeholder.
    ''' </summary>
    Private Sub cmdExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        Try
            SaveFileDialog1.FileName = "Data.csv"
            SaveFileDialog1.Filter = "Comma Seperated Values (*.csv)|*.csv"
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim strTarget As String = SaveFileDialog1.FileName
                If strTarget <> "" Then
                    Dim i, j As Integer
                    Dim sBuild As StringBuilder
                    sBuild = New StringBuilder

                    Dim output As StreamWriter
                    For i = 0 To DataGridView1.RowCount - 2
                        For j = 0 To DataGridView1.ColumnCount - 1
                            If j > 0 Then
                                sBuild.Append(",")
                            End If
                            ' Every column is written the same way whichever branch runs.
                            Select Case j
                                Case 2, 3, 4, 5
                                    sBuild.Append(DataGridView1(j, i).Value.ToString)
                                Case Else
                                    sBuild.Append(DataGridView1(j, i).Value.ToString)
                            End Select

                        Next
                        sBuild.AppendLine()
                    Next
                    output = File.CreateText(strTarget)
                    output.Write(sBuild.ToString)
                    output.Close()
                End If
            End If
        Catch ex As Exception
            MsgBox("error saving csv file.  " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Converts every file in the input folder. Each file is read as a 256-byte header followed by
    ''' measurement data, which is decoded into 7-byte samples laid out like the live frames. The
    ''' samples are written as date, x, y, z text lines into a .txt file with the same base name in
    ''' the output folder.
    ''' </summary>
    Private Sub cmdProcess_Click(sender As System.Object, e As System.EventArgs) Handles cmdProcess.Click

        If _sPathOriginal = "" Then Exit Sub
        Dim strFiles() As String = Directory.GetFiles(_sPathOriginal)

        For iFilecount As Integer = 0 To strFiles.Length - 1
            Dim sensorData As New List(Of Byte())
            Dim iLength As New List(Of Integer)
            Dim strFilename As String = IO.Path.GetFileName(strFiles(iFilecount))
            Dim strPath As String = strFiles(iFilecount)
            Dim fs = New FileStream(strPath, FileMode.Open)
            Dim header(255) As Byte
            Dim conversionDate As New Date
            Dim dateValue As New Date
            fs.Read(header, 0, header.Length)
            ' The header holds the date as 6 ASCII digits at offset 130, in day, month, two-digit
            ' year order. The year is taken as 2000 plus the last two digits.
            Dim subHeaderConversionDate As String = Encoding.ASCII.GetString(header, 130, 6)
            Dim subHeaderConversionTime As String = String.Empty
            If IsNumeric(subHeaderConversionDate) Then
                conversionDate = New Date(CInt("20" & subHeaderConversionDate.Substring(4, 2)), CInt(subHeaderConversionDate.Substring(2, 2)), CInt(subHeaderConversionDate.Substring(0, 2)))
            End If
            ' The time is 11 characters at offset 137: two hour digits, two minute digits, and the
            ' rest as seconds that may carry a fraction.
            subHeaderConversionTime = Encoding.ASCII.GetString(header, 137, 11)
            If IsNumeric(subHeaderConversionTime) Then
                conversionDate = conversionDate.AddHours(subHeaderConversionTime.Substring(0, 2))
                conversionDate = conversionDate.AddMinutes(subHeaderConversionTime.Substring(2, 2))
                conversionDate = conversionDate.AddSeconds(subHeaderConversionTime.Substring(4))
            End If

            ' Without a numeric date in the header, timestamps count from the default Date value.
            If conversionDate <> Nothing Then
                dateValue = conversionDate
            End If

            ' The data buffer is sized to the whole file minus the 256 header bytes.
            Dim dataSet(CInt(fs.Length - header.Length) - 1) As Byte
            fs.Read(dataSet, 0, dataSet.Length)
            fs.Close()
            fs = Nothing
            'Decode the data
            TMS_Functions.decodeTMS_Mode4_MeasData(dataSet, 0, 20, sensorData, iLength)

            ' The last 3 characters of the name are replaced, so "run1.tsw" becomes "run1.txt".
            Dim sw As StreamWriter = New StreamWriter(_sPathConverted & "\" & strFilename.Substring(0, strFilename.Length - 3) & "txt")
            Using sw
                For Each myData In sensorData
                    ' Samples are assumed to be 0.05 s apart, so the first line is stamped 0.05 s
                    ' after the header time.
                    dateValue = dateValue.AddSeconds(0.05)
                    Dim mydate1 As String = dateValue
                    Dim x As Double
                    Dim y As Double
                    Dim z As Double

                    ' Same scaling as extractvalues, but rounded to 9 decimals and without the
                    ' user X and Y offsets.
                    Dim temp = combineto13bit(myData(1), myData(2))
                    If temp > 4095 Then
                        temp -= 8192
                    End If
                    x = CDbl(temp)
                    x = x / 285
                    x = Math.Round(x, 9)
                    temp = combineto13bit(myData(3), myData(4))
                    If temp > 4095 Then
                        temp -= 8192
                    End If

                    y = CDbl(temp)
                    y = y / 285
                    y = Math.Round(y, 9)

                    temp = CInt(myData(6))
                    If temp > 127 Then
                        temp -= 256
                    End If
                    z = CDbl(temp)
                    z = z / 285
                    z = Math.Round(z, 9)

                    sw.WriteLine(mydate1 & "," & x & "," & y & "," & z)
                Next
            End Using
        Next
        lblFiles.Text = strFiles.Length & " files successfully processed. " & Now
    End Sub

    ''' <summary>
    ''' If the output folder is still unset, it defaults to the chosen input folder. Cancelling the
    ''' dialog leaves SelectedPath at its previous value.
    ''' </summary>
    Private Sub cmdConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConvert.Click
        If _sPathOriginal <> "" Then
            FolderBrowserDialog1.SelectedPath = _sPathOriginal

        End If

        FolderBrowserDialog1.ShowDialog()
        _sPathOriginal = FolderBrowserDialog1.SelectedPath
        If _sPathConverted = "" Then
            _sPathConverted = _sPathOriginal
        End If
        lblInput.Text = "Input tsw path : " & _sPathOriginal & "\"

    End Sub


    Private Sub cmdConvertOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConvertOutput.Click
        If _sPathConverted <> "" Then
            FolderBrowserDialog2.SelectedPath = _sPathConverted

        End If
        FolderBrowserDialog2.ShowDialog()
        _sPathConverted = FolderBrowserDialog2.SelectedPath
        lblOutput.Text = "Output file path : " & _sPathConverted & "\"

    End Sub

    ''' <summary>
    ''' Loading happens in the FileOk handler, which runs only when the user confirms the selection.
    ''' </summary>
    Private Sub cmdDataLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDataLoad.Click
        OpenFileDialog1.Title = "Please select your files"
        OpenFileDialog1.ShowDialog()

    End Sub

    ''' <summary>
    ''' Replaces all stored records with the samples of every selected file, decoded as in
    ''' cmdProcess_Click, then redraws the current tab through RunPageChangeEvent.
    ''' </summary>
    Private Sub OpenFileDialog1_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        Dim strFiles() As String = OpenFileDialog1.FileNames
        Dim strAllFiles As String = ""
        objRecords = Nothing
        objRecords = New List(Of SensorRecord)

        For iFilecount As Integer = 0 To strFiles.Length - 1
            If iFilecount = 0 Then
                ' With a single file, only the "First is" text is shown.
                lblFilesDisplayed.Text = strFiles.Length & " Files. First is " & IO.Path.GetFileName(strFiles(iFilecount)) & "."

            ElseIf iFilecount = strFiles.Length - 1 Then
                lblFilesDisplayed.Text &= " Last is " & IO.Path.GetFileName(strFiles(iFilecount)) & "."
            End If

            strAllFiles = strAllFiles & strFiles(iFilecount) & vbNewLine
            Dim sensorData As New List(Of Byte())
            Dim iLength As New List(Of Integer)
            Dim strFilename As String = strFiles(iFilecount).Replace(_sPathOriginal & "\", "")
            Dim strPath As String = strFiles(iFilecount)
            Dim fs = New FileStream(strPath, FileMode.Open)
            Dim header(255) As Byte
            Dim conversionDate As New Date
            Dim dateValue As New Date
            fs.Read(header, 0, header.Length)
            Dim subHeaderConversionDate As String = Encoding.ASCII.GetString(header, 130, 6)
            Dim subHeaderConversionTime As String = String.Empty
            If IsNumeric(subHeaderConversionDate) Then
                conversionDate = New Date(CInt("20" & subHeaderConversionDate.Substring(4, 2)), CInt(subHeaderConversionDate.Substring(2, 2)), CInt(subHeaderConversionDate.Substring(0, 2)))
            End If
            subHeaderConversionTime = Encoding.ASCII.GetString(header, 137, 11)
            If IsNumeric(subHeaderConversionTime) Then
                conversionDate = conversionDate.AddHours(subHeaderConversionTime.Substring(0, 2))
                conversionDate = conversionDate.AddMinutes(subHeaderConversionTime.Substring(2, 2))
                conversionDate = conversionDate.AddSeconds(subHeaderConversionTime.Substring(4))
            End If

            If conversionDate <> Nothing Then
                dateValue = conversionDate
            End If

            Dim dataSet(CInt(fs.Length - header.Length) - 1) As Byte
            fs.Read(dataSet, 0, dataSet.Length)
            fs.Close()
            fs = Nothing
            'Decode the data
            TMS_Functions.decodeTMS_Mode4_MeasData(dataSet, 0, 20, sensorData, iLength)
            For Each myData In sensorData
                Dim newRecord = New SensorRecord
                dateValue = dateValue.AddSeconds(0.05)
                Dim mydate1 As String = dateValue

                Dim x As Double
                Dim y As Double
                Dim z As Double

                Dim temp = combineto13bit(myData(1), myData(2))
                If temp > 4095 Then
                    temp -= 8192
                End If
                x = CDbl(temp)
                x = x / 285
                x = Math.Round(x, 9)
                temp = combineto13bit(myData(3), myData(4))
                If temp > 4095 Then
                    temp -= 8192
                End If

                y = CDbl(temp)
                y = y / 285
                y = Math.Round(y, 9)

                temp = CInt(myData(6))
                If temp > 127 Then
                    temp -= 256
                End If
                z = CDbl(temp)
                z = z / 285
                z = Math.Round(z, 9)
                ' Unlike the converter, loaded samples get the current user offsets, matching live
                ' records.
                x += dblAdjustX
                y += dblAdjustY
                newRecord.XValue = x
                newRecord.YValue = y
                newRecord.ZValue = z
                newRecord.RValue = resultantCalc(x, y)
                newRecord.DataDate = CDate(mydate1)
                ' Elapsed time runs across all selected files, while DataDate restarts from each
                ' file's header. For example, the third sample overall gets 0.15 even when it is
                ' the first sample of the second file.
                newRecord.MSDifference = 0.05 * (objRecords.Count + 1)
                objRecords.Add(newRecord)
            Next
        Next
        ToolTip1.SetToolTip(lblFilesDisplayed, strAllFiles)
        RunPageChangeEvent()
    End Sub


    ''' <summary>
    ''' Tilt magnitude from X and Y, rounded to 3 decimals through FormatNumber. For example, x = 3
    ''' and y = 4 give 5.000.
    ''' </summary>
    Private Function resultantCalc(ByVal x As Double, ByVal y As Double) As Double
        Dim r As Double
        r = Math.Sqrt(x * x + y * y)
        r = FormatNumber(r, 3)
        Return r
    End Function

    Private Sub cmdShowReport_Click(sender As System.Object, e As System.EventArgs) Handles cmdShowReport.Click
        frmReport.StartPosition = FormStartPosition.CenterParent
        frmReport.ShowDialog()

        ' Runs only after the modal report dialog has closed.
        frmReport.txtClient.Focus()
    End Sub

    Private Sub ZedGraphControl1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZedGraphControl1.Load

    End Sub
End Class
