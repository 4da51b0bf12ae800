<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGraph
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ZedGraphControl1 = New ZedGraph.ZedGraphControl()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.cmdEndRead = New System.Windows.Forms.Button()
        Me.cmdReadSensor = New System.Windows.Forms.Button()
        Me.cboCOMPort = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grpLinear = New System.Windows.Forms.GroupBox()
        Me.chkResultant = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkz = New System.Windows.Forms.CheckBox()
        Me.chkY = New System.Windows.Forms.CheckBox()
        Me.chkX = New System.Windows.Forms.CheckBox()
        Me.chkAutoScaleLinear = New System.Windows.Forms.CheckBox()
        Me.txtMax = New System.Windows.Forms.TextBox()
        Me.txtMin = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAdjustY = New System.Windows.Forms.NumericUpDown()
        Me.txtAdjustX = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Time = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Sec_From_Start = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.XValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.YValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ZValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Temp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabResultant = New System.Windows.Forms.TabPage()
        Me.tabTilt = New System.Windows.Forms.TabPage()
        Me.ZedGraphControl2 = New ZedGraph.ZedGraphControl()
        Me.tabData = New System.Windows.Forms.TabPage()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.tabConversion = New System.Windows.Forms.TabPage()
        Me.cmdProcess = New System.Windows.Forms.Button()
        Me.lblOutput = New System.Windows.Forms.Label()
        Me.lblInput = New System.Windows.Forms.Label()
        Me.cmdConvertOutput = New System.Windows.Forms.Button()
        Me.cmdConvert = New System.Windows.Forms.Button()
        Me.lblFiles = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.grpTilt = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTiltRange = New System.Windows.Forms.TextBox()
        Me.chkAutoScaleTilt = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.cmdOperation = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.FolderBrowserDialog2 = New System.Windows.Forms.FolderBrowserDialog()
        Me.cmdDataLoad = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.lblFilesDisplayed = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pctLogoTreesensor = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmdShowReport = New System.Windows.Forms.Button()
        Me.grpLinear.SuspendLayout()
        CType(Me.txtAdjustY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdjustX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.tabResultant.SuspendLayout()
        Me.tabTilt.SuspendLayout()
        Me.tabData.SuspendLayout()
        Me.tabConversion.SuspendLayout()
        Me.grpTilt.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pctLogoTreesensor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'ZedGraphControl1
        '
        Me.ZedGraphControl1.AutoSize = True
        Me.ZedGraphControl1.Location = New System.Drawing.Point(6, 6)
        Me.ZedGraphControl1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ZedGraphControl1.Name = "ZedGraphControl1"
        Me.ZedGraphControl1.ScrollGrace = 0.0R
        Me.ZedGraphControl1.ScrollMaxX = 0.0R
        Me.ZedGraphControl1.ScrollMaxY = 0.0R
        Me.ZedGraphControl1.ScrollMaxY2 = 0.0R
        Me.ZedGraphControl1.ScrollMinX = 0.0R
        Me.ZedGraphControl1.ScrollMinY = 0.0R
        Me.ZedGraphControl1.ScrollMinY2 = 0.0R
        Me.ZedGraphControl1.Size = New System.Drawing.Size(1082, 505)
        Me.ZedGraphControl1.TabIndex = 0
        '
        'Timer1
        '
        Me.Timer1.Interval = 125
        '
        'cmdEndRead
        '
        Me.cmdEndRead.Enabled = False
        Me.cmdEndRead.Location = New System.Drawing.Point(1159, 130)
        Me.cmdEndRead.Name = "cmdEndRead"
        Me.cmdEndRead.Size = New System.Drawing.Size(34, 24)
        Me.cmdEndRead.TabIndex = 49
        Me.cmdEndRead.Text = "End Read Sensor"
        Me.cmdEndRead.UseVisualStyleBackColor = True
        Me.cmdEndRead.Visible = False
        '
        'cmdReadSensor
        '
        Me.cmdReadSensor.Location = New System.Drawing.Point(1159, 103)
        Me.cmdReadSensor.Name = "cmdReadSensor"
        Me.cmdReadSensor.Size = New System.Drawing.Size(34, 24)
        Me.cmdReadSensor.TabIndex = 48
        Me.cmdReadSensor.Text = "Start Read Sensor"
        Me.cmdReadSensor.UseVisualStyleBackColor = True
        Me.cmdReadSensor.Visible = False
        '
        'cboCOMPort
        '
        Me.cboCOMPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCOMPort.FormattingEnabled = True
        Me.cboCOMPort.ItemHeight = 20
        Me.cboCOMPort.Location = New System.Drawing.Point(56, 15)
        Me.cboCOMPort.Name = "cboCOMPort"
        Me.cboCOMPort.Size = New System.Drawing.Size(75, 28)
        Me.cboCOMPort.TabIndex = 50
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 15)
        Me.Label1.TabIndex = 51
        Me.Label1.Text = "Set Port:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 15)
        Me.Label2.TabIndex = 52
        Me.Label2.Text = "Y Max:"
        '
        'grpLinear
        '
        Me.grpLinear.Controls.Add(Me.chkResultant)
        Me.grpLinear.Controls.Add(Me.Label11)
        Me.grpLinear.Controls.Add(Me.chkz)
        Me.grpLinear.Controls.Add(Me.chkY)
        Me.grpLinear.Controls.Add(Me.chkX)
        Me.grpLinear.Controls.Add(Me.chkAutoScaleLinear)
        Me.grpLinear.Controls.Add(Me.txtMax)
        Me.grpLinear.Controls.Add(Me.txtMin)
        Me.grpLinear.Controls.Add(Me.Label3)
        Me.grpLinear.Controls.Add(Me.Label2)
        Me.grpLinear.Location = New System.Drawing.Point(297, 3)
        Me.grpLinear.Name = "grpLinear"
        Me.grpLinear.Size = New System.Drawing.Size(143, 102)
        Me.grpLinear.TabIndex = 53
        Me.grpLinear.TabStop = False
        Me.grpLinear.Text = "3. Linear Graph Options"
        '
        'chkResultant
        '
        Me.chkResultant.AutoSize = True
        Me.chkResultant.Location = New System.Drawing.Point(97, 55)
        Me.chkResultant.Name = "chkResultant"
        Me.chkResultant.Size = New System.Drawing.Size(38, 19)
        Me.chkResultant.TabIndex = 68
        Me.chkResultant.Text = "R"
        Me.chkResultant.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 15)
        Me.Label11.TabIndex = 67
        Me.Label11.Text = "Auto Scale:"
        '
        'chkz
        '
        Me.chkz.AutoSize = True
        Me.chkz.Location = New System.Drawing.Point(97, 73)
        Me.chkz.Name = "chkz"
        Me.chkz.Size = New System.Drawing.Size(36, 19)
        Me.chkz.TabIndex = 56
        Me.chkz.Text = "Z"
        Me.chkz.UseVisualStyleBackColor = True
        '
        'chkY
        '
        Me.chkY.AutoSize = True
        Me.chkY.Checked = True
        Me.chkY.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkY.ForeColor = System.Drawing.Color.Red
        Me.chkY.Location = New System.Drawing.Point(98, 39)
        Me.chkY.Name = "chkY"
        Me.chkY.Size = New System.Drawing.Size(36, 19)
        Me.chkY.TabIndex = 55
        Me.chkY.Text = "Y"
        Me.chkY.UseVisualStyleBackColor = True
        '
        'chkX
        '
        Me.chkX.AutoSize = True
        Me.chkX.Checked = True
        Me.chkX.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkX.ForeColor = System.Drawing.Color.Blue
        Me.chkX.Location = New System.Drawing.Point(98, 19)
        Me.chkX.Name = "chkX"
        Me.chkX.Size = New System.Drawing.Size(37, 19)
        Me.chkX.TabIndex = 54
        Me.chkX.Text = "X"
        Me.chkX.UseVisualStyleBackColor = True
        '
        'chkAutoScaleLinear
        '
        Me.chkAutoScaleLinear.AutoSize = True
        Me.chkAutoScaleLinear.Location = New System.Drawing.Point(71, 21)
        Me.chkAutoScaleLinear.Name = "chkAutoScaleLinear"
        Me.chkAutoScaleLinear.Size = New System.Drawing.Size(18, 17)
        Me.chkAutoScaleLinear.TabIndex = 53
        Me.chkAutoScaleLinear.UseVisualStyleBackColor = True
        '
        'txtMax
        '
        Me.txtMax.Location = New System.Drawing.Point(48, 61)
        Me.txtMax.Name = "txtMax"
        Me.txtMax.Size = New System.Drawing.Size(36, 20)
        Me.txtMax.TabIndex = 56
        Me.txtMax.Text = "15"
        '
        'txtMin
        '
        Me.txtMin.Location = New System.Drawing.Point(48, 39)
        Me.txtMin.Name = "txtMin"
        Me.txtMin.Size = New System.Drawing.Size(36, 20)
        Me.txtMin.TabIndex = 55
        Me.txtMin.Text = "-15"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 15)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "Y Min:"
        '
        'txtAdjustY
        '
        Me.txtAdjustY.DecimalPlaces = 2
        Me.txtAdjustY.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.txtAdjustY.Location = New System.Drawing.Point(62, 46)
        Me.txtAdjustY.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.txtAdjustY.Name = "txtAdjustY"
        Me.txtAdjustY.Size = New System.Drawing.Size(50, 20)
        Me.txtAdjustY.TabIndex = 62
        '
        'txtAdjustX
        '
        Me.txtAdjustX.DecimalPlaces = 2
        Me.txtAdjustX.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.txtAdjustX.Location = New System.Drawing.Point(61, 23)
        Me.txtAdjustX.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.txtAdjustX.Name = "txtAdjustX"
        Me.txtAdjustX.Size = New System.Drawing.Size(50, 20)
        Me.txtAdjustX.TabIndex = 61
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(10, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 15)
        Me.Label5.TabIndex = 60
        Me.Label5.Text = "Y offset:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(10, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 15)
        Me.Label4.TabIndex = 58
        Me.Label4.Text = "X offset:"
        '
        'DataGridView1
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Time, Me.Sec_From_Start, Me.XValue, Me.YValue, Me.ZValue, Me.RValue, Me.Temp})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.Location = New System.Drawing.Point(7, 8)
        Me.DataGridView1.Name = "DataGridView1"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.Size = New System.Drawing.Size(660, 492)
        Me.DataGridView1.TabIndex = 55
        '
        'Time
        '
        Me.Time.HeaderText = "Time"
        Me.Time.Name = "Time"
        Me.Time.Width = 150
        '
        'Sec_From_Start
        '
        Me.Sec_From_Start.HeaderText = "Sec From Start"
        Me.Sec_From_Start.Name = "Sec_From_Start"
        Me.Sec_From_Start.ReadOnly = True
        '
        'XValue
        '
        Me.XValue.HeaderText = "X Value"
        Me.XValue.Name = "XValue"
        Me.XValue.ReadOnly = True
        Me.XValue.Width = 70
        '
        'YValue
        '
        Me.YValue.HeaderText = "Y Value"
        Me.YValue.Name = "YValue"
        Me.YValue.ReadOnly = True
        Me.YValue.Width = 70
        '
        'ZValue
        '
        Me.ZValue.HeaderText = "Z Value"
        Me.ZValue.Name = "ZValue"
        Me.ZValue.ReadOnly = True
        Me.ZValue.Width = 70
        '
        'RValue
        '
        Me.RValue.HeaderText = "Resultant"
        Me.RValue.Name = "RValue"
        Me.RValue.Width = 70
        '
        'Temp
        '
        Me.Temp.HeaderText = "Temp"
        Me.Temp.Name = "Temp"
        Me.Temp.ReadOnly = True
        Me.Temp.Width = 70
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabResultant)
        Me.TabControl1.Controls.Add(Me.tabTilt)
        Me.TabControl1.Controls.Add(Me.tabData)
        Me.TabControl1.Controls.Add(Me.tabConversion)
        Me.TabControl1.Location = New System.Drawing.Point(9, 111)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1118, 509)
        Me.TabControl1.TabIndex = 56
        '
        'tabResultant
        '
        Me.tabResultant.Controls.Add(Me.ZedGraphControl1)
        Me.tabResultant.Location = New System.Drawing.Point(4, 22)
        Me.tabResultant.Name = "tabResultant"
        Me.tabResultant.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.tabResultant.Size = New System.Drawing.Size(1110, 483)
        Me.tabResultant.TabIndex = 0
        Me.tabResultant.Text = "Linear Graph"
        Me.tabResultant.UseVisualStyleBackColor = True
        '
        'tabTilt
        '
        Me.tabTilt.Controls.Add(Me.ZedGraphControl2)
        Me.tabTilt.Location = New System.Drawing.Point(4, 22)
        Me.tabTilt.Name = "tabTilt"
        Me.tabTilt.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.tabTilt.Size = New System.Drawing.Size(1110, 483)
        Me.tabTilt.TabIndex = 1
        Me.tabTilt.Text = "Tilt Graph"
        Me.tabTilt.UseVisualStyleBackColor = True
        '
        'ZedGraphControl2
        '
        Me.ZedGraphControl2.Location = New System.Drawing.Point(6, 6)
        Me.ZedGraphControl2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.ZedGraphControl2.Name = "ZedGraphControl2"
        Me.ZedGraphControl2.ScrollGrace = 0.0R
        Me.ZedGraphControl2.ScrollMaxX = 0.0R
        Me.ZedGraphControl2.ScrollMaxY = 0.0R
        Me.ZedGraphControl2.ScrollMaxY2 = 0.0R
        Me.ZedGraphControl2.ScrollMinX = 0.0R
        Me.ZedGraphControl2.ScrollMinY = 0.0R
        Me.ZedGraphControl2.ScrollMinY2 = 0.0R
        Me.ZedGraphControl2.Size = New System.Drawing.Size(1082, 505)
        Me.ZedGraphControl2.TabIndex = 1
        '
        'tabData
        '
        Me.tabData.Controls.Add(Me.cmdExport)
        Me.tabData.Controls.Add(Me.DataGridView1)
        Me.tabData.Location = New System.Drawing.Point(4, 22)
        Me.tabData.Name = "tabData"
        Me.tabData.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.tabData.Size = New System.Drawing.Size(1110, 483)
        Me.tabData.TabIndex = 2
        Me.tabData.Text = "Raw Data"
        Me.tabData.UseVisualStyleBackColor = True
        '
        'cmdExport
        '
        Me.cmdExport.Location = New System.Drawing.Point(673, 8)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(114, 24)
        Me.cmdExport.TabIndex = 63
        Me.cmdExport.Text = "Export to CSV"
        Me.cmdExport.UseVisualStyleBackColor = True
        '
        'tabConversion
        '
        Me.tabConversion.Controls.Add(Me.cmdProcess)
        Me.tabConversion.Controls.Add(Me.lblOutput)
        Me.tabConversion.Controls.Add(Me.lblInput)
        Me.tabConversion.Controls.Add(Me.cmdConvertOutput)
        Me.tabConversion.Controls.Add(Me.cmdConvert)
        Me.tabConversion.Controls.Add(Me.lblFiles)
        Me.tabConversion.Location = New System.Drawing.Point(4, 22)
        Me.tabConversion.Name = "tabConversion"
        Me.tabConversion.Size = New System.Drawing.Size(1110, 483)
        Me.tabConversion.TabIndex = 3
        Me.tabConversion.Text = "Conversion"
        Me.tabConversion.UseVisualStyleBackColor = True
        '
        'cmdProcess
        '
        Me.cmdProcess.Location = New System.Drawing.Point(260, 152)
        Me.cmdProcess.Name = "cmdProcess"
        Me.cmdProcess.Size = New System.Drawing.Size(156, 29)
        Me.cmdProcess.TabIndex = 67
        Me.cmdProcess.Text = "Process Directory now"
        Me.cmdProcess.UseVisualStyleBackColor = True
        '
        'lblOutput
        '
        Me.lblOutput.AutoSize = True
        Me.lblOutput.Location = New System.Drawing.Point(257, 108)
        Me.lblOutput.Name = "lblOutput"
        Me.lblOutput.Size = New System.Drawing.Size(46, 15)
        Me.lblOutput.TabIndex = 66
        Me.lblOutput.Text = "Output:"
        '
        'lblInput
        '
        Me.lblInput.AutoSize = True
        Me.lblInput.Location = New System.Drawing.Point(257, 61)
        Me.lblInput.Name = "lblInput"
        Me.lblInput.Size = New System.Drawing.Size(37, 15)
        Me.lblInput.TabIndex = 65
        Me.lblInput.Text = "Input:"
        '
        'cmdConvertOutput
        '
        Me.cmdConvertOutput.Location = New System.Drawing.Point(32, 108)
        Me.cmdConvertOutput.Name = "cmdConvertOutput"
        Me.cmdConvertOutput.Size = New System.Drawing.Size(156, 29)
        Me.cmdConvertOutput.TabIndex = 64
        Me.cmdConvertOutput.Text = "Select output directory"
        Me.cmdConvertOutput.UseVisualStyleBackColor = True
        '
        'cmdConvert
        '
        Me.cmdConvert.Location = New System.Drawing.Point(32, 53)
        Me.cmdConvert.Name = "cmdConvert"
        Me.cmdConvert.Size = New System.Drawing.Size(156, 29)
        Me.cmdConvert.TabIndex = 63
        Me.cmdConvert.Text = "Select input Directory"
        Me.cmdConvert.UseVisualStyleBackColor = True
        '
        'lblFiles
        '
        Me.lblFiles.AutoSize = True
        Me.lblFiles.Location = New System.Drawing.Point(259, 199)
        Me.lblFiles.Name = "lblFiles"
        Me.lblFiles.Size = New System.Drawing.Size(0, 15)
        Me.lblFiles.TabIndex = 61
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(1107, 645)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(68, 17)
        Me.lblVersion.TabIndex = 57
        Me.lblVersion.Text = "Version:"
        '
        'cmdClear
        '
        Me.cmdClear.Location = New System.Drawing.Point(26, 74)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(114, 24)
        Me.cmdClear.TabIndex = 62
        Me.cmdClear.Text = "Clear Data"
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'grpTilt
        '
        Me.grpTilt.Controls.Add(Me.Label9)
        Me.grpTilt.Controls.Add(Me.Label8)
        Me.grpTilt.Controls.Add(Me.txtTiltRange)
        Me.grpTilt.Controls.Add(Me.chkAutoScaleTilt)
        Me.grpTilt.Location = New System.Drawing.Point(447, 4)
        Me.grpTilt.Name = "grpTilt"
        Me.grpTilt.Size = New System.Drawing.Size(132, 101)
        Me.grpTilt.TabIndex = 63
        Me.grpTilt.TabStop = False
        Me.grpTilt.Text = "4. Tilt Graph Options"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(68, 15)
        Me.Label9.TabIndex = 65
        Me.Label9.Text = "Auto Scale:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 43)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 15)
        Me.Label8.TabIndex = 64
        Me.Label8.Text = "Range (+ and -):"
        '
        'txtTiltRange
        '
        Me.txtTiltRange.Location = New System.Drawing.Point(94, 41)
        Me.txtTiltRange.Name = "txtTiltRange"
        Me.txtTiltRange.Size = New System.Drawing.Size(32, 20)
        Me.txtTiltRange.TabIndex = 63
        Me.txtTiltRange.Text = "15"
        '
        'chkAutoScaleTilt
        '
        Me.chkAutoScaleTilt.AutoSize = True
        Me.chkAutoScaleTilt.Location = New System.Drawing.Point(94, 23)
        Me.chkAutoScaleTilt.Name = "chkAutoScaleTilt"
        Me.chkAutoScaleTilt.Size = New System.Drawing.Size(18, 17)
        Me.chkAutoScaleTilt.TabIndex = 54
        Me.chkAutoScaleTilt.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(74, 645)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(432, 17)
        Me.Label10.TabIndex = 64
        Me.Label10.Text = "© BELVOLIO Pty Ltd March 2012 - Commercial in confidence"
        '
        'cmdOperation
        '
        Me.cmdOperation.BackColor = System.Drawing.Color.Green
        Me.cmdOperation.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOperation.Location = New System.Drawing.Point(26, 39)
        Me.cmdOperation.Name = "cmdOperation"
        Me.cmdOperation.Size = New System.Drawing.Size(115, 33)
        Me.cmdOperation.TabIndex = 67
        Me.cmdOperation.Text = "Start"
        Me.cmdOperation.UseVisualStyleBackColor = False
        '
        'cmdDataLoad
        '
        Me.cmdDataLoad.Location = New System.Drawing.Point(14, 20)
        Me.cmdDataLoad.Name = "cmdDataLoad"
        Me.cmdDataLoad.Size = New System.Drawing.Size(102, 24)
        Me.cmdDataLoad.TabIndex = 68
        Me.cmdDataLoad.Text = "Load Dataset"
        Me.cmdDataLoad.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Multiselect = True
        '
        'lblFilesDisplayed
        '
        Me.lblFilesDisplayed.AutoSize = True
        Me.lblFilesDisplayed.Location = New System.Drawing.Point(552, 88)
        Me.lblFilesDisplayed.Name = "lblFilesDisplayed"
        Me.lblFilesDisplayed.Size = New System.Drawing.Size(0, 15)
        Me.lblFilesDisplayed.TabIndex = 69
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = Global.TreeSensorLive.My.Resources.Resources.logoBelvolioSmall
        Me.PictureBox1.Location = New System.Drawing.Point(5, 638)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(70, 27)
        Me.PictureBox1.TabIndex = 65
        Me.PictureBox1.TabStop = False
        '
        'pctLogoTreesensor
        '
        Me.pctLogoTreesensor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pctLogoTreesensor.Image = Global.TreeSensorLive.My.Resources.Resources.logoTreeSensorSmall
        Me.pctLogoTreesensor.Location = New System.Drawing.Point(990, 0)
        Me.pctLogoTreesensor.Name = "pctLogoTreesensor"
        Me.pctLogoTreesensor.Size = New System.Drawing.Size(227, 50)
        Me.pctLogoTreesensor.TabIndex = 66
        Me.pctLogoTreesensor.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtAdjustY)
        Me.GroupBox1.Controls.Add(Me.txtAdjustX)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(585, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(120, 100)
        Me.GroupBox1.TabIndex = 66
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "5. Offsets"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cboCOMPort)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cmdOperation)
        Me.GroupBox2.Controls.Add(Me.cmdClear)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(148, 102)
        Me.GroupBox2.TabIndex = 67
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "1. TMS Live to PC"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.cmdDataLoad)
        Me.GroupBox3.Location = New System.Drawing.Point(165, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(124, 102)
        Me.GroupBox3.TabIndex = 68
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "2. Examine files"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(10, 53)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(124, 15)
        Me.Label15.TabIndex = 69
        Me.Label15.Text = "* These are *.tsw files"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.cmdShowReport)
        Me.GroupBox4.Location = New System.Drawing.Point(711, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(124, 100)
        Me.GroupBox4.TabIndex = 67
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "6. Build a report"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(4, 54)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(132, 15)
        Me.Label17.TabIndex = 70
        Me.Label17.Text = "* Opens a new window"
        '
        'cmdShowReport
        '
        Me.cmdShowReport.Location = New System.Drawing.Point(10, 21)
        Me.cmdShowReport.Name = "cmdShowReport"
        Me.cmdShowReport.Size = New System.Drawing.Size(102, 24)
        Me.cmdShowReport.TabIndex = 69
        Me.cmdShowReport.Text = "Setup report"
        Me.cmdShowReport.UseVisualStyleBackColor = True
        '
        'frmGraph
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1229, 664)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblFilesDisplayed)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.grpTilt)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.grpLinear)
        Me.Controls.Add(Me.cmdEndRead)
        Me.Controls.Add(Me.cmdReadSensor)
        Me.Controls.Add(Me.pctLogoTreesensor)
        Me.Name = "frmGraph"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TILTVIEW.EXAMPLE LIVE"
        Me.grpLinear.ResumeLayout(False)
        Me.grpLinear.PerformLayout()
        CType(Me.txtAdjustY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdjustX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.tabResultant.ResumeLayout(False)
        Me.tabResultant.PerformLayout()
        Me.tabTilt.ResumeLayout(False)
        Me.tabData.ResumeLayout(False)
        Me.tabConversion.ResumeLayout(False)
        Me.tabConversion.PerformLayout()
        Me.grpTilt.ResumeLayout(False)
        Me.grpTilt.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctLogoTreesensor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ZedGraphControl1 As ZedGraph.ZedGraphControl
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cmdEndRead As System.Windows.Forms.Button
    Friend WithEvents cmdReadSensor As System.Windows.Forms.Button
    Friend WithEvents cboCOMPort As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpLinear As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkAutoScaleLinear As System.Windows.Forms.CheckBox
    Friend WithEvents txtMax As System.Windows.Forms.TextBox
    Friend WithEvents txtMin As System.Windows.Forms.TextBox
    Friend WithEvents chkz As System.Windows.Forms.CheckBox
    Friend WithEvents chkY As System.Windows.Forms.CheckBox
    Friend WithEvents chkX As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabResultant As System.Windows.Forms.TabPage
    Friend WithEvents tabTilt As System.Windows.Forms.TabPage
    Friend WithEvents tabData As System.Windows.Forms.TabPage
    Friend WithEvents ZedGraphControl2 As ZedGraph.ZedGraphControl
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents grpTilt As System.Windows.Forms.GroupBox
    Friend WithEvents txtAdjustY As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtAdjustX As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTiltRange As System.Windows.Forms.TextBox
    Friend WithEvents chkAutoScaleTilt As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pctLogoTreesensor As System.Windows.Forms.PictureBox
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmdOperation As System.Windows.Forms.Button
    Friend WithEvents tabConversion As System.Windows.Forms.TabPage
    Friend WithEvents cmdConvert As System.Windows.Forms.Button
    Friend WithEvents lblFiles As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lblOutput As System.Windows.Forms.Label
    Friend WithEvents lblInput As System.Windows.Forms.Label
    Friend WithEvents cmdConvertOutput As System.Windows.Forms.Button
    Friend WithEvents cmdProcess As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog2 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents cmdDataLoad As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblFilesDisplayed As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chkResultant As System.Windows.Forms.CheckBox
    Friend WithEvents Time As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sec_From_Start As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents XValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents YValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ZValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Temp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cmdShowReport As System.Windows.Forms.Button
End Class
