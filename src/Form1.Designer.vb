Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.trbCurveFan4 = New System.Windows.Forms.TrackBar()
        Me.trbCurveFan5 = New System.Windows.Forms.TrackBar()
        Me.trbCurveFan6 = New System.Windows.Forms.TrackBar()
        Me.trbCurveFan7 = New System.Windows.Forms.TrackBar()
        Me.trbCurveFan8 = New System.Windows.Forms.TrackBar()
        Me.tbCurveFan4 = New System.Windows.Forms.TextBox()
        Me.tbCurveFan5 = New System.Windows.Forms.TextBox()
        Me.tbCurveFan6 = New System.Windows.Forms.TextBox()
        Me.tbCurveFan7 = New System.Windows.Forms.TextBox()
        Me.tbCurveFan8 = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.tbFanSpeedSensor = New System.Windows.Forms.TextBox()
        Me.tbGPUTempSensor = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbCPUTempSensor = New System.Windows.Forms.TextBox()
        Me.btnDonate = New System.Windows.Forms.Button()
        Me.grpFanSpeeds = New System.Windows.Forms.Panel()
        Me.lblFanSpeeds = New System.Windows.Forms.Label()
        Me.grpSensors = New System.Windows.Forms.Panel()
        Me.lblSensorMonitoring = New System.Windows.Forms.Label()
        Me.tbCurveTemp6 = New System.Windows.Forms.TextBox()
        Me.tbCurveTemp5 = New System.Windows.Forms.TextBox()
        Me.tbCurveTemp8 = New System.Windows.Forms.TextBox()
        Me.tbCurveTemp4 = New System.Windows.Forms.TextBox()
        Me.tbCurveTemp7 = New System.Windows.Forms.TextBox()
        Me.lblTempTrigger = New System.Windows.Forms.Label()
        Me.grpTempTriggers = New System.Windows.Forms.Panel()
        Me.grpAbout = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblBuildDate = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnDonate2 = New System.Windows.Forms.Button()
        Me.cbLaunchBoot = New System.Windows.Forms.CheckBox()
        Me.grpSettings = New System.Windows.Forms.Panel()
        Me.tbAcceleration = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbStartMinimised = New System.Windows.Forms.CheckBox()
        Me.lblATOWarning = New System.Windows.Forms.Label()
        Me.tbHysteresis = New System.Windows.Forms.TextBox()
        Me.lblHysteresis = New System.Windows.Forms.Label()
        Me.cbPowerPlan = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnUpdate2 = New System.Windows.Forms.Button()
        Me.cbSystray = New System.Windows.Forms.CheckBox()
        Me.cbBruteCurve = New System.Windows.Forms.CheckBox()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlSettings = New System.Windows.Forms.Panel()
        Me.tbActivePoint = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.pnlNavBar = New System.Windows.Forms.Panel()
        Me.btnQuiet = New System.Windows.Forms.Button()
        Me.btnSettings = New System.Windows.Forms.Button()
        Me.btnSaveLoad = New System.Windows.Forms.Button()
        Me.btnPerformance = New System.Windows.Forms.Button()
        Me.btnBalance = New System.Windows.Forms.Button()
        Me.pnlTurbo = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkbtnTurbo = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnEngageFanLock = New System.Windows.Forms.Button()
        Me.btnDisengageFanLock = New System.Windows.Forms.Button()
        Me.tbFanLockState = New System.Windows.Forms.TextBox()
        CType(Me.trbCurveFan4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trbCurveFan5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trbCurveFan6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trbCurveFan7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trbCurveFan8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFanSpeeds.SuspendLayout()
        Me.grpSensors.SuspendLayout()
        Me.grpTempTriggers.SuspendLayout()
        Me.grpAbout.SuspendLayout()
        Me.grpSettings.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.pnlSettings.SuspendLayout()
        Me.pnlNavBar.SuspendLayout()
        Me.pnlTurbo.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'trbCurveFan4
        '
        Me.trbCurveFan4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.trbCurveFan4.LargeChange = 8
        Me.trbCurveFan4.Location = New System.Drawing.Point(22, 39)
        Me.trbCurveFan4.Maximum = 90
        Me.trbCurveFan4.Name = "trbCurveFan4"
        Me.trbCurveFan4.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.trbCurveFan4.Size = New System.Drawing.Size(45, 110)
        Me.trbCurveFan4.TabIndex = 3
        Me.trbCurveFan4.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.trbCurveFan4.Value = 34
        '
        'trbCurveFan5
        '
        Me.trbCurveFan5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.trbCurveFan5.LargeChange = 8
        Me.trbCurveFan5.Location = New System.Drawing.Point(92, 39)
        Me.trbCurveFan5.Maximum = 90
        Me.trbCurveFan5.Name = "trbCurveFan5"
        Me.trbCurveFan5.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.trbCurveFan5.Size = New System.Drawing.Size(45, 110)
        Me.trbCurveFan5.TabIndex = 4
        Me.trbCurveFan5.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.trbCurveFan5.Value = 34
        '
        'trbCurveFan6
        '
        Me.trbCurveFan6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.trbCurveFan6.LargeChange = 8
        Me.trbCurveFan6.Location = New System.Drawing.Point(162, 39)
        Me.trbCurveFan6.Maximum = 90
        Me.trbCurveFan6.Name = "trbCurveFan6"
        Me.trbCurveFan6.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.trbCurveFan6.Size = New System.Drawing.Size(45, 110)
        Me.trbCurveFan6.TabIndex = 5
        Me.trbCurveFan6.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.trbCurveFan6.Value = 34
        '
        'trbCurveFan7
        '
        Me.trbCurveFan7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.trbCurveFan7.LargeChange = 8
        Me.trbCurveFan7.Location = New System.Drawing.Point(232, 39)
        Me.trbCurveFan7.Maximum = 90
        Me.trbCurveFan7.Name = "trbCurveFan7"
        Me.trbCurveFan7.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.trbCurveFan7.Size = New System.Drawing.Size(45, 110)
        Me.trbCurveFan7.TabIndex = 6
        Me.trbCurveFan7.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.trbCurveFan7.Value = 34
        '
        'trbCurveFan8
        '
        Me.trbCurveFan8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.trbCurveFan8.LargeChange = 8
        Me.trbCurveFan8.Location = New System.Drawing.Point(302, 39)
        Me.trbCurveFan8.Maximum = 90
        Me.trbCurveFan8.Name = "trbCurveFan8"
        Me.trbCurveFan8.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.trbCurveFan8.Size = New System.Drawing.Size(45, 110)
        Me.trbCurveFan8.TabIndex = 7
        Me.trbCurveFan8.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.trbCurveFan8.Value = 34
        '
        'tbCurveFan4
        '
        Me.tbCurveFan4.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.tbCurveFan4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCurveFan4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.tbCurveFan4.ForeColor = System.Drawing.SystemColors.InfoText
        Me.tbCurveFan4.Location = New System.Drawing.Point(26, 150)
        Me.tbCurveFan4.MaxLength = 4
        Me.tbCurveFan4.Name = "tbCurveFan4"
        Me.tbCurveFan4.ReadOnly = True
        Me.tbCurveFan4.ShortcutsEnabled = False
        Me.tbCurveFan4.Size = New System.Drawing.Size(35, 18)
        Me.tbCurveFan4.TabIndex = 11
        Me.tbCurveFan4.TabStop = False
        Me.tbCurveFan4.Text = "3400"
        Me.tbCurveFan4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbCurveFan5
        '
        Me.tbCurveFan5.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.tbCurveFan5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCurveFan5.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.tbCurveFan5.ForeColor = System.Drawing.SystemColors.InfoText
        Me.tbCurveFan5.Location = New System.Drawing.Point(96, 150)
        Me.tbCurveFan5.MaxLength = 4
        Me.tbCurveFan5.Name = "tbCurveFan5"
        Me.tbCurveFan5.ReadOnly = True
        Me.tbCurveFan5.ShortcutsEnabled = False
        Me.tbCurveFan5.Size = New System.Drawing.Size(35, 18)
        Me.tbCurveFan5.TabIndex = 12
        Me.tbCurveFan5.TabStop = False
        Me.tbCurveFan5.Text = "3400"
        Me.tbCurveFan5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbCurveFan6
        '
        Me.tbCurveFan6.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.tbCurveFan6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCurveFan6.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.tbCurveFan6.ForeColor = System.Drawing.SystemColors.InfoText
        Me.tbCurveFan6.Location = New System.Drawing.Point(166, 150)
        Me.tbCurveFan6.MaxLength = 4
        Me.tbCurveFan6.Name = "tbCurveFan6"
        Me.tbCurveFan6.ReadOnly = True
        Me.tbCurveFan6.ShortcutsEnabled = False
        Me.tbCurveFan6.Size = New System.Drawing.Size(35, 18)
        Me.tbCurveFan6.TabIndex = 13
        Me.tbCurveFan6.TabStop = False
        Me.tbCurveFan6.Text = "3400"
        Me.tbCurveFan6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbCurveFan7
        '
        Me.tbCurveFan7.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.tbCurveFan7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCurveFan7.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.tbCurveFan7.ForeColor = System.Drawing.SystemColors.InfoText
        Me.tbCurveFan7.Location = New System.Drawing.Point(236, 150)
        Me.tbCurveFan7.MaxLength = 4
        Me.tbCurveFan7.Name = "tbCurveFan7"
        Me.tbCurveFan7.ReadOnly = True
        Me.tbCurveFan7.ShortcutsEnabled = False
        Me.tbCurveFan7.Size = New System.Drawing.Size(35, 18)
        Me.tbCurveFan7.TabIndex = 14
        Me.tbCurveFan7.TabStop = False
        Me.tbCurveFan7.Text = "3400"
        Me.tbCurveFan7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbCurveFan8
        '
        Me.tbCurveFan8.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.tbCurveFan8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCurveFan8.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.tbCurveFan8.ForeColor = System.Drawing.SystemColors.InfoText
        Me.tbCurveFan8.Location = New System.Drawing.Point(306, 150)
        Me.tbCurveFan8.MaxLength = 4
        Me.tbCurveFan8.Name = "tbCurveFan8"
        Me.tbCurveFan8.ReadOnly = True
        Me.tbCurveFan8.ShortcutsEnabled = False
        Me.tbCurveFan8.Size = New System.Drawing.Size(35, 18)
        Me.tbCurveFan8.TabIndex = 15
        Me.tbCurveFan8.TabStop = False
        Me.tbCurveFan8.Text = "3400"
        Me.tbCurveFan8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.LFCbanner
        Me.PictureBox2.Location = New System.Drawing.Point(150, 16)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(294, 40)
        Me.PictureBox2.TabIndex = 45
        Me.PictureBox2.TabStop = False
        '
        'tbFanSpeedSensor
        '
        Me.tbFanSpeedSensor.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbFanSpeedSensor.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.tbFanSpeedSensor.Location = New System.Drawing.Point(22, 57)
        Me.tbFanSpeedSensor.Name = "tbFanSpeedSensor"
        Me.tbFanSpeedSensor.ReadOnly = True
        Me.tbFanSpeedSensor.ShortcutsEnabled = False
        Me.tbFanSpeedSensor.Size = New System.Drawing.Size(87, 22)
        Me.tbFanSpeedSensor.TabIndex = 5
        Me.tbFanSpeedSensor.TabStop = False
        Me.tbFanSpeedSensor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbGPUTempSensor
        '
        Me.tbGPUTempSensor.Location = New System.Drawing.Point(584, 12)
        Me.tbGPUTempSensor.Name = "tbGPUTempSensor"
        Me.tbGPUTempSensor.ReadOnly = True
        Me.tbGPUTempSensor.Size = New System.Drawing.Size(64, 23)
        Me.tbGPUTempSensor.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.Label3.Location = New System.Drawing.Point(21, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(91, 15)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Current Speed:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.Label2.Location = New System.Drawing.Point(499, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "dGPU Temp"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label1.Location = New System.Drawing.Point(499, 244)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 15)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "CPU Temp:"
        '
        'tbCPUTempSensor
        '
        Me.tbCPUTempSensor.Location = New System.Drawing.Point(584, 241)
        Me.tbCPUTempSensor.Name = "tbCPUTempSensor"
        Me.tbCPUTempSensor.ReadOnly = True
        Me.tbCPUTempSensor.Size = New System.Drawing.Size(51, 23)
        Me.tbCPUTempSensor.TabIndex = 0
        Me.tbCPUTempSensor.Text = "CPU Temp"
        '
        'btnDonate
        '
        Me.btnDonate.BackColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnDonate.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnDonate.FlatAppearance.BorderSize = 0
        Me.btnDonate.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(177, Byte), Integer))
        Me.btnDonate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDonate.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point)
        Me.btnDonate.Location = New System.Drawing.Point(270, 316)
        Me.btnDonate.Name = "btnDonate"
        Me.btnDonate.Size = New System.Drawing.Size(100, 100)
        Me.btnDonate.TabIndex = 44
        Me.btnDonate.Text = "Click to say thanks and buy me a beer!"
        Me.btnDonate.UseVisualStyleBackColor = False
        '
        'grpFanSpeeds
        '
        Me.grpFanSpeeds.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.grpFanSpeeds.Controls.Add(Me.lblFanSpeeds)
        Me.grpFanSpeeds.Controls.Add(Me.tbCurveFan7)
        Me.grpFanSpeeds.Controls.Add(Me.tbCurveFan4)
        Me.grpFanSpeeds.Controls.Add(Me.trbCurveFan4)
        Me.grpFanSpeeds.Controls.Add(Me.trbCurveFan8)
        Me.grpFanSpeeds.Controls.Add(Me.tbCurveFan8)
        Me.grpFanSpeeds.Controls.Add(Me.tbCurveFan5)
        Me.grpFanSpeeds.Controls.Add(Me.trbCurveFan5)
        Me.grpFanSpeeds.Controls.Add(Me.trbCurveFan7)
        Me.grpFanSpeeds.Controls.Add(Me.trbCurveFan6)
        Me.grpFanSpeeds.Controls.Add(Me.tbCurveFan6)
        Me.grpFanSpeeds.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.grpFanSpeeds.Location = New System.Drawing.Point(0, 0)
        Me.grpFanSpeeds.Name = "grpFanSpeeds"
        Me.grpFanSpeeds.Size = New System.Drawing.Size(370, 186)
        Me.grpFanSpeeds.TabIndex = 16
        '
        'lblFanSpeeds
        '
        Me.lblFanSpeeds.AutoSize = True
        Me.lblFanSpeeds.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.lblFanSpeeds.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblFanSpeeds.Location = New System.Drawing.Point(11, 11)
        Me.lblFanSpeeds.Name = "lblFanSpeeds"
        Me.lblFanSpeeds.Size = New System.Drawing.Size(172, 25)
        Me.lblFanSpeeds.TabIndex = 47
        Me.lblFanSpeeds.Text = "Fan Speeds (RPM)"
        '
        'grpSensors
        '
        Me.grpSensors.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.grpSensors.Controls.Add(Me.tbFanSpeedSensor)
        Me.grpSensors.Controls.Add(Me.lblSensorMonitoring)
        Me.grpSensors.Controls.Add(Me.Label3)
        Me.grpSensors.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.grpSensors.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.grpSensors.Location = New System.Drawing.Point(0, 316)
        Me.grpSensors.Name = "grpSensors"
        Me.grpSensors.Size = New System.Drawing.Size(132, 100)
        Me.grpSensors.TabIndex = 48
        '
        'lblSensorMonitoring
        '
        Me.lblSensorMonitoring.AutoSize = True
        Me.lblSensorMonitoring.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.lblSensorMonitoring.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSensorMonitoring.Location = New System.Drawing.Point(11, 11)
        Me.lblSensorMonitoring.Name = "lblSensorMonitoring"
        Me.lblSensorMonitoring.Size = New System.Drawing.Size(109, 25)
        Me.lblSensorMonitoring.TabIndex = 48
        Me.lblSensorMonitoring.Text = "Fan Sensor"
        '
        'tbCurveTemp6
        '
        Me.tbCurveTemp6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCurveTemp6.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.tbCurveTemp6.Location = New System.Drawing.Point(166, 53)
        Me.tbCurveTemp6.MaxLength = 2
        Me.tbCurveTemp6.Name = "tbCurveTemp6"
        Me.tbCurveTemp6.Size = New System.Drawing.Size(35, 22)
        Me.tbCurveTemp6.TabIndex = 25
        Me.tbCurveTemp6.Text = "70"
        Me.tbCurveTemp6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbCurveTemp5
        '
        Me.tbCurveTemp5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCurveTemp5.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.tbCurveTemp5.Location = New System.Drawing.Point(95, 53)
        Me.tbCurveTemp5.MaxLength = 2
        Me.tbCurveTemp5.Name = "tbCurveTemp5"
        Me.tbCurveTemp5.Size = New System.Drawing.Size(35, 22)
        Me.tbCurveTemp5.TabIndex = 24
        Me.tbCurveTemp5.Text = "60"
        Me.tbCurveTemp5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbCurveTemp8
        '
        Me.tbCurveTemp8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCurveTemp8.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.tbCurveTemp8.Location = New System.Drawing.Point(306, 53)
        Me.tbCurveTemp8.MaxLength = 2
        Me.tbCurveTemp8.Name = "tbCurveTemp8"
        Me.tbCurveTemp8.Size = New System.Drawing.Size(35, 22)
        Me.tbCurveTemp8.TabIndex = 27
        Me.tbCurveTemp8.Text = "90"
        Me.tbCurveTemp8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbCurveTemp4
        '
        Me.tbCurveTemp4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCurveTemp4.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.tbCurveTemp4.Location = New System.Drawing.Point(26, 53)
        Me.tbCurveTemp4.MaxLength = 2
        Me.tbCurveTemp4.Name = "tbCurveTemp4"
        Me.tbCurveTemp4.Size = New System.Drawing.Size(35, 22)
        Me.tbCurveTemp4.TabIndex = 23
        Me.tbCurveTemp4.Text = "50"
        Me.tbCurveTemp4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbCurveTemp7
        '
        Me.tbCurveTemp7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCurveTemp7.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.tbCurveTemp7.Location = New System.Drawing.Point(236, 53)
        Me.tbCurveTemp7.MaxLength = 2
        Me.tbCurveTemp7.Name = "tbCurveTemp7"
        Me.tbCurveTemp7.Size = New System.Drawing.Size(35, 22)
        Me.tbCurveTemp7.TabIndex = 26
        Me.tbCurveTemp7.Text = "80"
        Me.tbCurveTemp7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblTempTrigger
        '
        Me.lblTempTrigger.AutoSize = True
        Me.lblTempTrigger.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.lblTempTrigger.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblTempTrigger.Location = New System.Drawing.Point(11, 11)
        Me.lblTempTrigger.Name = "lblTempTrigger"
        Me.lblTempTrigger.Size = New System.Drawing.Size(293, 25)
        Me.lblTempTrigger.TabIndex = 48
        Me.lblTempTrigger.Text = "Temperature Trigger Points (°C)"
        '
        'grpTempTriggers
        '
        Me.grpTempTriggers.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.grpTempTriggers.Controls.Add(Me.lblTempTrigger)
        Me.grpTempTriggers.Controls.Add(Me.tbCurveTemp7)
        Me.grpTempTriggers.Controls.Add(Me.tbCurveTemp4)
        Me.grpTempTriggers.Controls.Add(Me.tbCurveTemp8)
        Me.grpTempTriggers.Controls.Add(Me.tbCurveTemp5)
        Me.grpTempTriggers.Controls.Add(Me.tbCurveTemp6)
        Me.grpTempTriggers.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.grpTempTriggers.Location = New System.Drawing.Point(0, 203)
        Me.grpTempTriggers.Name = "grpTempTriggers"
        Me.grpTempTriggers.Size = New System.Drawing.Size(370, 96)
        Me.grpTempTriggers.TabIndex = 47
        '
        'grpAbout
        '
        Me.grpAbout.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.grpAbout.Controls.Add(Me.Label9)
        Me.grpAbout.Controls.Add(Me.lblBuildDate)
        Me.grpAbout.Controls.Add(Me.lblVersion)
        Me.grpAbout.Controls.Add(Me.Label7)
        Me.grpAbout.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.grpAbout.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.grpAbout.Location = New System.Drawing.Point(0, 272)
        Me.grpAbout.Name = "grpAbout"
        Me.grpAbout.Size = New System.Drawing.Size(370, 144)
        Me.grpAbout.TabIndex = 56
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label9.Location = New System.Drawing.Point(14, 46)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(346, 85)
        Me.Label9.TabIndex = 57
        Me.Label9.Text = resources.GetString("Label9.Text")
        '
        'lblBuildDate
        '
        Me.lblBuildDate.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBuildDate.Location = New System.Drawing.Point(92, 17)
        Me.lblBuildDate.Name = "lblBuildDate"
        Me.lblBuildDate.Size = New System.Drawing.Size(148, 17)
        Me.lblBuildDate.TabIndex = 56
        Me.lblBuildDate.Text = "Build Date: "
        Me.lblBuildDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblVersion.Location = New System.Drawing.Point(246, 14)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(115, 22)
        Me.lblVersion.TabIndex = 55
        Me.lblVersion.Text = "Version: "
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label7.Location = New System.Drawing.Point(11, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 25)
        Me.Label7.TabIndex = 48
        Me.Label7.Text = "About"
        '
        'btnDonate2
        '
        Me.btnDonate2.BackColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.btnDonate2.Enabled = False
        Me.btnDonate2.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnDonate2.FlatAppearance.BorderSize = 2
        Me.btnDonate2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(177, Byte), Integer))
        Me.btnDonate2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDonate2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnDonate2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDonate2.Location = New System.Drawing.Point(760, 15)
        Me.btnDonate2.Name = "btnDonate2"
        Me.btnDonate2.Size = New System.Drawing.Size(103, 100)
        Me.btnDonate2.TabIndex = 57
        Me.btnDonate2.Text = "Click to say thanks and buy me a beer!"
        Me.btnDonate2.UseVisualStyleBackColor = False
        '
        'cbLaunchBoot
        '
        Me.cbLaunchBoot.AutoSize = True
        Me.cbLaunchBoot.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.cbLaunchBoot.Location = New System.Drawing.Point(16, 47)
        Me.cbLaunchBoot.Name = "cbLaunchBoot"
        Me.cbLaunchBoot.Size = New System.Drawing.Size(171, 21)
        Me.cbLaunchBoot.TabIndex = 53
        Me.cbLaunchBoot.Text = "Launch at system startup"
        Me.cbLaunchBoot.UseVisualStyleBackColor = True
        '
        'grpSettings
        '
        Me.grpSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.grpSettings.Controls.Add(Me.tbAcceleration)
        Me.grpSettings.Controls.Add(Me.Label8)
        Me.grpSettings.Controls.Add(Me.cbStartMinimised)
        Me.grpSettings.Controls.Add(Me.lblATOWarning)
        Me.grpSettings.Controls.Add(Me.tbHysteresis)
        Me.grpSettings.Controls.Add(Me.lblHysteresis)
        Me.grpSettings.Controls.Add(Me.cbPowerPlan)
        Me.grpSettings.Controls.Add(Me.Label4)
        Me.grpSettings.Controls.Add(Me.cbLaunchBoot)
        Me.grpSettings.Controls.Add(Me.btnUpdate2)
        Me.grpSettings.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.grpSettings.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.grpSettings.Location = New System.Drawing.Point(0, 0)
        Me.grpSettings.Name = "grpSettings"
        Me.grpSettings.Size = New System.Drawing.Size(370, 254)
        Me.grpSettings.TabIndex = 54
        '
        'tbAcceleration
        '
        Me.tbAcceleration.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbAcceleration.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.tbAcceleration.Location = New System.Drawing.Point(275, 212)
        Me.tbAcceleration.MaxLength = 1
        Me.tbAcceleration.Name = "tbAcceleration"
        Me.tbAcceleration.Size = New System.Drawing.Size(35, 18)
        Me.tbAcceleration.TabIndex = 67
        Me.tbAcceleration.Text = "2"
        Me.tbAcceleration.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label8.Location = New System.Drawing.Point(13, 212)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(259, 17)
        Me.Label8.TabIndex = 66
        Me.Label8.Text = "Fan acceleration speed (2021 && 2022 only):"
        '
        'cbStartMinimised
        '
        Me.cbStartMinimised.AutoSize = True
        Me.cbStartMinimised.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.cbStartMinimised.Location = New System.Drawing.Point(16, 119)
        Me.cbStartMinimised.Name = "cbStartMinimised"
        Me.cbStartMinimised.Size = New System.Drawing.Size(117, 21)
        Me.cbStartMinimised.TabIndex = 65
        Me.cbStartMinimised.Text = "Start minimised"
        Me.cbStartMinimised.UseVisualStyleBackColor = True
        '
        'lblATOWarning
        '
        Me.lblATOWarning.AutoSize = True
        Me.lblATOWarning.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblATOWarning.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblATOWarning.Location = New System.Drawing.Point(201, 122)
        Me.lblATOWarning.Name = "lblATOWarning"
        Me.lblATOWarning.Size = New System.Drawing.Size(156, 78)
        Me.lblATOWarning.TabIndex = 64
        Me.lblATOWarning.Text = "Hey Ryzen 5000/6000 user!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If you haven't already, please" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
            "disable Advanced Thermal" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Optimsation in the BIOS for" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "proper operation of targets" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "lower than 2100 RPM."
        Me.lblATOWarning.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblATOWarning.Visible = False
        '
        'tbHysteresis
        '
        Me.tbHysteresis.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbHysteresis.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.tbHysteresis.Location = New System.Drawing.Point(86, 179)
        Me.tbHysteresis.MaxLength = 1
        Me.tbHysteresis.Name = "tbHysteresis"
        Me.tbHysteresis.Size = New System.Drawing.Size(35, 18)
        Me.tbHysteresis.TabIndex = 62
        Me.tbHysteresis.Text = "8"
        Me.tbHysteresis.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblHysteresis
        '
        Me.lblHysteresis.AutoSize = True
        Me.lblHysteresis.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblHysteresis.Location = New System.Drawing.Point(13, 179)
        Me.lblHysteresis.Name = "lblHysteresis"
        Me.lblHysteresis.Size = New System.Drawing.Size(70, 17)
        Me.lblHysteresis.TabIndex = 61
        Me.lblHysteresis.Text = "Hysteresis:"
        '
        'cbPowerPlan
        '
        Me.cbPowerPlan.AutoSize = True
        Me.cbPowerPlan.Checked = True
        Me.cbPowerPlan.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbPowerPlan.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.cbPowerPlan.Location = New System.Drawing.Point(16, 83)
        Me.cbPowerPlan.Name = "cbPowerPlan"
        Me.cbPowerPlan.Size = New System.Drawing.Size(195, 21)
        Me.cbPowerPlan.TabIndex = 54
        Me.cbPowerPlan.Text = "Windows Power Plan Control"
        Me.cbPowerPlan.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label4.Location = New System.Drawing.Point(11, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 25)
        Me.Label4.TabIndex = 48
        Me.Label4.Text = "Settings"
        '
        'btnUpdate2
        '
        Me.btnUpdate2.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnUpdate2.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnUpdate2.FlatAppearance.BorderSize = 0
        Me.btnUpdate2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnUpdate2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpdate2.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnUpdate2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnUpdate2.Location = New System.Drawing.Point(254, 16)
        Me.btnUpdate2.Name = "btnUpdate2"
        Me.btnUpdate2.Size = New System.Drawing.Size(100, 100)
        Me.btnUpdate2.TabIndex = 60
        Me.btnUpdate2.Text = "Check the website for updates"
        Me.btnUpdate2.UseVisualStyleBackColor = False
        '
        'cbSystray
        '
        Me.cbSystray.AutoSize = True
        Me.cbSystray.Checked = True
        Me.cbSystray.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbSystray.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.cbSystray.Location = New System.Drawing.Point(11, 253)
        Me.cbSystray.Name = "cbSystray"
        Me.cbSystray.Size = New System.Drawing.Size(167, 21)
        Me.cbSystray.TabIndex = 63
        Me.cbSystray.Text = "Minimise only to systray"
        Me.cbSystray.UseVisualStyleBackColor = True
        Me.cbSystray.Visible = False
        '
        'cbBruteCurve
        '
        Me.cbBruteCurve.AutoSize = True
        Me.cbBruteCurve.Checked = True
        Me.cbBruteCurve.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbBruteCurve.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.cbBruteCurve.Location = New System.Drawing.Point(147, 249)
        Me.cbBruteCurve.Name = "cbBruteCurve"
        Me.cbBruteCurve.Size = New System.Drawing.Size(166, 21)
        Me.cbBruteCurve.TabIndex = 55
        Me.cbBruteCurve.Text = "Fan Curve Logic Control"
        Me.cbBruteCurve.UseVisualStyleBackColor = True
        Me.cbBruteCurve.Visible = False
        '
        'btnUpdate
        '
        Me.btnUpdate.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnUpdate.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnUpdate.FlatAppearance.BorderSize = 0
        Me.btnUpdate.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpdate.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnUpdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnUpdate.Location = New System.Drawing.Point(152, 316)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(100, 100)
        Me.btnUpdate.TabIndex = 59
        Me.btnUpdate.Text = "Check the website for updates"
        Me.btnUpdate.UseVisualStyleBackColor = False
        Me.btnUpdate.Visible = False
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "LegionFanControl"
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiExit})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(94, 26)
        '
        'tsmiExit
        '
        Me.tsmiExit.Name = "tsmiExit"
        Me.tsmiExit.Size = New System.Drawing.Size(93, 22)
        Me.tsmiExit.Text = "Exit"
        '
        'pnlSettings
        '
        Me.pnlSettings.Controls.Add(Me.grpSettings)
        Me.pnlSettings.Controls.Add(Me.grpAbout)
        Me.pnlSettings.Controls.Add(Me.cbBruteCurve)
        Me.pnlSettings.Controls.Add(Me.cbSystray)
        Me.pnlSettings.Location = New System.Drawing.Point(112, 73)
        Me.pnlSettings.Name = "pnlSettings"
        Me.pnlSettings.Size = New System.Drawing.Size(370, 416)
        Me.pnlSettings.TabIndex = 61
        Me.pnlSettings.Visible = False
        '
        'tbActivePoint
        '
        Me.tbActivePoint.Location = New System.Drawing.Point(533, 82)
        Me.tbActivePoint.Name = "tbActivePoint"
        Me.tbActivePoint.Size = New System.Drawing.Size(49, 23)
        Me.tbActivePoint.TabIndex = 62
        Me.tbActivePoint.Text = "ActivePoint"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.Label5.Location = New System.Drawing.Point(575, 195)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 15)
        Me.Label5.TabIndex = 63
        Me.Label5.Text = "Active Point"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(488, 102)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(47, 39)
        Me.Button1.TabIndex = 64
        Me.Button1.Text = "Light Mode"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'pnlNavBar
        '
        Me.pnlNavBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.pnlNavBar.Controls.Add(Me.btnQuiet)
        Me.pnlNavBar.Controls.Add(Me.btnSettings)
        Me.pnlNavBar.Controls.Add(Me.btnSaveLoad)
        Me.pnlNavBar.Controls.Add(Me.btnPerformance)
        Me.pnlNavBar.Controls.Add(Me.btnBalance)
        Me.pnlNavBar.Location = New System.Drawing.Point(0, -20)
        Me.pnlNavBar.Name = "pnlNavBar"
        Me.pnlNavBar.Size = New System.Drawing.Size(94, 553)
        Me.pnlNavBar.TabIndex = 65
        '
        'btnQuiet
        '
        Me.btnQuiet.BackColor = System.Drawing.Color.Silver
        Me.btnQuiet.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnQuiet.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnQuiet.FlatAppearance.BorderSize = 0
        Me.btnQuiet.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnQuiet.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnQuiet.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnQuiet.Image = My.Resources.Resources.quiet64c
        Me.btnQuiet.Location = New System.Drawing.Point(15, 34)
        Me.btnQuiet.Name = "btnQuiet"
        Me.btnQuiet.Size = New System.Drawing.Size(64, 64)
        Me.btnQuiet.TabIndex = 38
        Me.btnQuiet.UseVisualStyleBackColor = False
        '
        'btnSettings
        '
        Me.btnSettings.BackColor = System.Drawing.Color.Silver
        Me.btnSettings.BackgroundImage = My.Resources.Resources.settings64c
        Me.btnSettings.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSettings.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnSettings.FlatAppearance.BorderSize = 0
        Me.btnSettings.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(205, Byte), Integer))
        Me.btnSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSettings.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnSettings.Location = New System.Drawing.Point(15, 445)
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(64, 64)
        Me.btnSettings.TabIndex = 43
        Me.btnSettings.UseVisualStyleBackColor = False
        '
        'btnSaveLoad
        '
        Me.btnSaveLoad.BackColor = System.Drawing.Color.Silver
        Me.btnSaveLoad.BackgroundImage = My.Resources.Resources.saveapply64c2
        Me.btnSaveLoad.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSaveLoad.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnSaveLoad.FlatAppearance.BorderSize = 0
        Me.btnSaveLoad.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSaveLoad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveLoad.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnSaveLoad.Location = New System.Drawing.Point(15, 342)
        Me.btnSaveLoad.Name = "btnSaveLoad"
        Me.btnSaveLoad.Size = New System.Drawing.Size(64, 64)
        Me.btnSaveLoad.TabIndex = 31
        Me.btnSaveLoad.UseVisualStyleBackColor = False
        '
        'btnPerformance
        '
        Me.btnPerformance.BackColor = System.Drawing.Color.Silver
        Me.btnPerformance.BackgroundImage = My.Resources.Resources.performance64c
        Me.btnPerformance.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnPerformance.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnPerformance.FlatAppearance.BorderSize = 0
        Me.btnPerformance.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnPerformance.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPerformance.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnPerformance.Location = New System.Drawing.Point(15, 239)
        Me.btnPerformance.Name = "btnPerformance"
        Me.btnPerformance.Size = New System.Drawing.Size(64, 64)
        Me.btnPerformance.TabIndex = 41
        Me.btnPerformance.UseVisualStyleBackColor = False
        '
        'btnBalance
        '
        Me.btnBalance.BackColor = System.Drawing.Color.Silver
        Me.btnBalance.BackgroundImage = My.Resources.Resources.balance64c
        Me.btnBalance.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnBalance.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnBalance.FlatAppearance.BorderSize = 0
        Me.btnBalance.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(155, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnBalance.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBalance.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnBalance.Location = New System.Drawing.Point(15, 136)
        Me.btnBalance.Name = "btnBalance"
        Me.btnBalance.Size = New System.Drawing.Size(64, 64)
        Me.btnBalance.TabIndex = 39
        Me.btnBalance.Text = "  "
        Me.btnBalance.UseVisualStyleBackColor = False
        '
        'pnlTurbo
        '
        Me.pnlTurbo.BackColor = System.Drawing.Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(48, Byte), Integer))
        Me.pnlTurbo.Controls.Add(Me.Label6)
        Me.pnlTurbo.Controls.Add(Me.chkbtnTurbo)
        Me.pnlTurbo.Controls.Add(Me.Label10)
        Me.pnlTurbo.Location = New System.Drawing.Point(152, 316)
        Me.pnlTurbo.Name = "pnlTurbo"
        Me.pnlTurbo.Size = New System.Drawing.Size(100, 100)
        Me.pnlTurbo.TabIndex = 12
        Me.pnlTurbo.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label6.Location = New System.Drawing.Point(5, 75)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 12)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Hybrid Mode Off Only"
        '
        'chkbtnTurbo
        '
        Me.chkbtnTurbo.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkbtnTurbo.BackColor = System.Drawing.Color.DodgerBlue
        Me.chkbtnTurbo.FlatAppearance.BorderSize = 0
        Me.chkbtnTurbo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkbtnTurbo.Location = New System.Drawing.Point(16, 43)
        Me.chkbtnTurbo.Name = "chkbtnTurbo"
        Me.chkbtnTurbo.Size = New System.Drawing.Size(68, 24)
        Me.chkbtnTurbo.TabIndex = 1
        Me.chkbtnTurbo.Text = "Activate"
        Me.chkbtnTurbo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkbtnTurbo.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label10.Location = New System.Drawing.Point(17, 11)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(66, 25)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Turbo"
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.pnlMain.Controls.Add(Me.grpFanSpeeds)
        Me.pnlMain.Controls.Add(Me.btnDonate)
        Me.pnlMain.Controls.Add(Me.btnUpdate)
        Me.pnlMain.Controls.Add(Me.grpTempTriggers)
        Me.pnlMain.Controls.Add(Me.pnlTurbo)
        Me.pnlMain.Controls.Add(Me.grpSensors)
        Me.pnlMain.Location = New System.Drawing.Point(112, 73)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(370, 416)
        Me.pnlMain.TabIndex = 66
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(568, 111)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(82, 53)
        Me.Button2.TabIndex = 67
        Me.Button2.Text = "GetMaxRatedFanSpeed"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btnEngageFanLock
        '
        Me.btnEngageFanLock.Location = New System.Drawing.Point(497, 168)
        Me.btnEngageFanLock.Name = "btnEngageFanLock"
        Me.btnEngageFanLock.Size = New System.Drawing.Size(75, 44)
        Me.btnEngageFanLock.TabIndex = 68
        Me.btnEngageFanLock.Text = "Engage FanLock"
        Me.btnEngageFanLock.UseVisualStyleBackColor = True
        '
        'btnDisengageFanLock
        '
        Me.btnDisengageFanLock.Location = New System.Drawing.Point(499, 276)
        Me.btnDisengageFanLock.Name = "btnDisengageFanLock"
        Me.btnDisengageFanLock.Size = New System.Drawing.Size(75, 44)
        Me.btnDisengageFanLock.TabIndex = 69
        Me.btnDisengageFanLock.Text = "Disengage FanLock"
        Me.btnDisengageFanLock.UseVisualStyleBackColor = True
        '
        'tbFanLockState
        '
        Me.tbFanLockState.Location = New System.Drawing.Point(515, 331)
        Me.tbFanLockState.Name = "tbFanLockState"
        Me.tbFanLockState.Size = New System.Drawing.Size(100, 23)
        Me.tbFanLockState.TabIndex = 70
        Me.tbFanLockState.Text = "Fanlock State"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(498, 504)
        Me.Controls.Add(Me.tbFanLockState)
        Me.Controls.Add(Me.btnDisengageFanLock)
        Me.Controls.Add(Me.btnEngageFanLock)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlNavBar)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.tbActivePoint)
        Me.Controls.Add(Me.btnDonate2)
        Me.Controls.Add(Me.pnlSettings)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbCPUTempSensor)
        Me.Controls.Add(Me.tbGPUTempSensor)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PictureBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "LegionFanControl"
        CType(Me.trbCurveFan4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trbCurveFan5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trbCurveFan6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trbCurveFan7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trbCurveFan8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFanSpeeds.ResumeLayout(False)
        Me.grpFanSpeeds.PerformLayout()
        Me.grpSensors.ResumeLayout(False)
        Me.grpSensors.PerformLayout()
        Me.grpTempTriggers.ResumeLayout(False)
        Me.grpTempTriggers.PerformLayout()
        Me.grpAbout.ResumeLayout(False)
        Me.grpAbout.PerformLayout()
        Me.grpSettings.ResumeLayout(False)
        Me.grpSettings.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.pnlSettings.ResumeLayout(False)
        Me.pnlSettings.PerformLayout()
        Me.pnlNavBar.ResumeLayout(False)
        Me.pnlTurbo.ResumeLayout(False)
        Me.pnlTurbo.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
