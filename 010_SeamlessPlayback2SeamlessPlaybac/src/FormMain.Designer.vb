Partial Class FormMain
    Inherits System.Windows.Forms.Form

    Private WithEvents labelPosAll As System.Windows.Forms.Label
    Private WithEvents timerPos As System.Windows.Forms.Timer
    Private WithEvents trackAll As System.Windows.Forms.TrackBar
    Private WithEvents labelPosCur As System.Windows.Forms.Label
    Private WithEvents trackCurrent As System.Windows.Forms.TrackBar
    Private WithEvents btResetAll As System.Windows.Forms.Button
    Private WithEvents listFiles As System.Windows.Forms.ListView
    Private WithEvents btStop As System.Windows.Forms.Button
    Private WithEvents btPause As System.Windows.Forms.Button
    Private WithEvents btPlay As System.Windows.Forms.Button
    Private WithEvents btAdd As System.Windows.Forms.Button
    Private WithEvents panelPreview As System.Windows.Forms.Panel
    Private WithEvents checkLoop As System.Windows.Forms.CheckBox
    Private WithEvents checkOutput As System.Windows.Forms.CheckBox
    Private WithEvents buttonCG As System.Windows.Forms.Button
    Private WithEvents comboRes As System.Windows.Forms.ComboBox
    Private WithEvents btSetInOut As System.Windows.Forms.Button
    Private WithEvents buttonTest As System.Windows.Forms.Button
    Private WithEvents buttonDown As System.Windows.Forms.Button
    Private WithEvents buttonUp As System.Windows.Forms.Button
    Private WithEvents buttonRemove As System.Windows.Forms.Button
    Private WithEvents trackBarAudio As System.Windows.Forms.TrackBar
    Private WithEvents checkBoxAudio As System.Windows.Forms.CheckBox
    Private WithEvents checkKeepAspect As System.Windows.Forms.CheckBox
    Private WithEvents buttonFullScreen As System.Windows.Forms.Button
    Private WithEvents buttonExpand As System.Windows.Forms.Button
    Private WithEvents buttonLoad As System.Windows.Forms.Button
    Private WithEvents buttonSave As System.Windows.Forms.Button
    Private WithEvents buttonTest2 As System.Windows.Forms.Button
    Private WithEvents checkBoxHTTP As System.Windows.Forms.CheckBox
    Private WithEvents buttonConvert As System.Windows.Forms.Button
    Private WithEvents comboBoxBack As System.Windows.Forms.ComboBox
    Private WithEvents buttonAddSink As System.Windows.Forms.Button
    Private WithEvents comboKeyInputDL As System.Windows.Forms.ComboBox
    Private WithEvents comboBoxKeyType As System.Windows.Forms.ComboBox
    Private WithEvents checkBoxNoCheck As System.Windows.Forms.CheckBox
    Private WithEvents trackBarRight As System.Windows.Forms.TrackBar
    Private WithEvents trackBarLeft As System.Windows.Forms.TrackBar
    Private WithEvents timerVU As System.Windows.Forms.Timer
    Private WithEvents comboBoxPreviewType As System.Windows.Forms.ComboBox
    Private WithEvents timerStat As System.Windows.Forms.Timer
    Private WithEvents checkPreview As System.Windows.Forms.CheckBox
    Private WithEvents buttonSecondPreview As System.Windows.Forms.Button

    'Required by the Windows Form Designer: lays out the controls declared in FormMain.vb,
    'FormMain.HelpersAndControls.vb and this file. Handlers are joined by their Handles clauses.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.labelPosAll = New System.Windows.Forms.Label()
        Me.imageIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.timerPos = New System.Windows.Forms.Timer(Me.components)
        Me.trackAll = New System.Windows.Forms.TrackBar()
        Me.columnPath = New System.Windows.Forms.ColumnHeader()
        Me.labelFile = New System.Windows.Forms.Label()
        Me.labelPosCur = New System.Windows.Forms.Label()
        Me.trackCurrent = New System.Windows.Forms.TrackBar()
        Me.columnFile = New System.Windows.Forms.ColumnHeader()
        Me.btResetAll = New System.Windows.Forms.Button()
        Me.listFiles = New System.Windows.Forms.ListView()
        Me.columnIn = New System.Windows.Forms.ColumnHeader()
        Me.columnOut = New System.Windows.Forms.ColumnHeader()
        Me.columnStart = New System.Windows.Forms.ColumnHeader()
        Me.columnDuration = New System.Windows.Forms.ColumnHeader()
        Me.columnProps = New System.Windows.Forms.ColumnHeader()
        Me.columnState = New System.Windows.Forms.ColumnHeader()
        Me.btStop = New System.Windows.Forms.Button()
        Me.btPause = New System.Windows.Forms.Button()
        Me.btPlay = New System.Windows.Forms.Button()
        Me.btAdd = New System.Windows.Forms.Button()
        Me.panelPreview = New System.Windows.Forms.Panel()
        Me.labelFileConvert = New System.Windows.Forms.Label()
        Me.pictureBoxPreview = New System.Windows.Forms.PictureBox()
        Me.labelTest2 = New System.Windows.Forms.Label()
        Me.labelTest = New System.Windows.Forms.Label()
        Me.checkLoop = New System.Windows.Forms.CheckBox()
        Me.comboOutput = New System.Windows.Forms.ComboBox()
        Me.comboKeyInputBF = New System.Windows.Forms.ComboBox()
        Me.comboKeyInputDL = New System.Windows.Forms.ComboBox()
        Me.label21 = New System.Windows.Forms.Label()
        Me.comboBoxKeyType = New System.Windows.Forms.ComboBox()
        Me.label20 = New System.Windows.Forms.Label()
        Me.checkOutput = New System.Windows.Forms.CheckBox()
        Me.buttonCG = New System.Windows.Forms.Button()
        Me.fontDialogText = New System.Windows.Forms.FontDialog()
        Me.colorDialogText = New System.Windows.Forms.ColorDialog()
        Me.openFileImage = New System.Windows.Forms.OpenFileDialog()
        Me.colorDialogKey = New System.Windows.Forms.ColorDialog()
        Me.label11 = New System.Windows.Forms.Label()
        Me.comboRes = New System.Windows.Forms.ComboBox()
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.label16 = New System.Windows.Forms.Label()
        Me.label17 = New System.Windows.Forms.Label()
        Me.btSetInOut = New System.Windows.Forms.Button()
        Me.checkInOut = New System.Windows.Forms.CheckBox()
        Me.buttonTest = New System.Windows.Forms.Button()
        Me.buttonRemove = New System.Windows.Forms.Button()
        Me.panelAudio = New System.Windows.Forms.Panel()
        Me.trackBarAudio = New System.Windows.Forms.TrackBar()
        Me.labelAudioVolume = New System.Windows.Forms.Label()
        Me.checkBoxAudio = New System.Windows.Forms.CheckBox()
        Me.checkKeepAspect = New System.Windows.Forms.CheckBox()
        Me.buttonFullScreen = New System.Windows.Forms.Button()
        Me.buttonExpand = New System.Windows.Forms.Button()
        Me.panelList = New System.Windows.Forms.Panel()
        Me.buttonTest2 = New System.Windows.Forms.Button()
        Me.buttonLoad = New System.Windows.Forms.Button()
        Me.buttonSave = New System.Windows.Forms.Button()
        Me.panelControls = New System.Windows.Forms.Panel()
        Me.comboBoxTag = New System.Windows.Forms.ComboBox()
        Me.buttonAddTag = New System.Windows.Forms.Button()
        Me.button1 = New System.Windows.Forms.Button()
        Me.comboBoxMGSink = New System.Windows.Forms.ComboBox()
        Me.buttonAddSink = New System.Windows.Forms.Button()
        Me.textBoxOut = New System.Windows.Forms.TextBox()
        Me.textBoxIn = New System.Windows.Forms.TextBox()
        Me.buttonDown = New System.Windows.Forms.Button()
        Me.buttonUp = New System.Windows.Forms.Button()
        Me.checkBoxSepAV = New System.Windows.Forms.CheckBox()
        Me.checkBoxNoCheck = New System.Windows.Forms.CheckBox()
        Me.saveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.openFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.toolTipTest = New System.Windows.Forms.ToolTip(Me.components)
        Me.toolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.imageListPreview = New System.Windows.Forms.ImageList(Me.components)
        Me.label18 = New System.Windows.Forms.Label()
        Me.numericPort = New System.Windows.Forms.NumericUpDown()
        Me.label13 = New System.Windows.Forms.Label()
        Me.numericBitrate = New System.Windows.Forms.NumericUpDown()
        Me.label15 = New System.Windows.Forms.Label()
        Me.checkBoxHTTP = New System.Windows.Forms.CheckBox()
        Me.buttonConvert = New System.Windows.Forms.Button()
        Me.saveFileConvert = New System.Windows.Forms.SaveFileDialog()
        Me.comboBoxBack = New System.Windows.Forms.ComboBox()
        Me.label19 = New System.Windows.Forms.Label()
        Me.pictureLogo = New System.Windows.Forms.PictureBox()
        Me.panel1 = New System.Windows.Forms.Panel()
        Me.labelLevelRight = New System.Windows.Forms.Label()
        Me.trackBarRight = New System.Windows.Forms.TrackBar()
        Me.label22 = New System.Windows.Forms.Label()
        Me.labelLevelLeft = New System.Windows.Forms.Label()
        Me.trackBarLeft = New System.Windows.Forms.TrackBar()
        Me.label23 = New System.Windows.Forms.Label()
        Me.timerVU = New System.Windows.Forms.Timer(Me.components)
        Me.label32 = New System.Windows.Forms.Label()
        Me.comboBoxPreviewType = New System.Windows.Forms.ComboBox()
        Me.labelVidQ = New System.Windows.Forms.Label()
        Me.labelAudQ = New System.Windows.Forms.Label()
        Me.timerStat = New System.Windows.Forms.Timer(Me.components)
        Me.checkPreview = New System.Windows.Forms.CheckBox()
        Me.buttonSecondPreview = New System.Windows.Forms.Button()
        Me.checkBoxDoubleBuffering = New System.Windows.Forms.CheckBox()
        Me.buttonCaptureFrame = New System.Windows.Forms.Button()
        Me.comboBoxAud = New System.Windows.Forms.ComboBox()
        Me.contextMenuFile = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.trimmerColorsDialogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.switchToFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.removeFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.refereshListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.panelStreaming = New System.Windows.Forms.Panel()
        Me.textBoxRTMPLink = New System.Windows.Forms.TextBox()
        Me.checkBoxRTMP = New System.Windows.Forms.CheckBox()
        Me.panelOutput = New System.Windows.Forms.Panel()
        Me.timerStreaming = New System.Windows.Forms.Timer(Me.components)
        Me.panel3 = New System.Windows.Forms.Panel()
        Me.label14 = New System.Windows.Forms.Label()
        Me.buttonCGConfig = New System.Windows.Forms.Button()
        Me.buttonCGShowPP = New System.Windows.Forms.Button()
        Me.checkBoxCGDemo = New System.Windows.Forms.CheckBox()
        Me.panelTemplate = New System.Windows.Forms.Panel()
        Me.labelWarn = New System.Windows.Forms.Label()
        Me.buttonCGLoad = New System.Windows.Forms.Button()
        Me.label10 = New System.Windows.Forms.Label()
        Me.numericEnterTime = New System.Windows.Forms.NumericUpDown()
        Me.label9 = New System.Windows.Forms.Label()
        Me.label8 = New System.Windows.Forms.Label()
        Me.numericShowTime = New System.Windows.Forms.NumericUpDown()
        Me.label7 = New System.Windows.Forms.Label()
        Me.buttonCGShowBanner = New System.Windows.Forms.Button()
        Me.textBoxBannerContent = New System.Windows.Forms.TextBox()
        Me.label6 = New System.Windows.Forms.Label()
        Me.textBoxBannerTitle = New System.Windows.Forms.TextBox()
        Me.label5 = New System.Windows.Forms.Label()
        Me.label4 = New System.Windows.Forms.Label()
        Me.buttonCGBrowseNews = New System.Windows.Forms.Button()
        Me.checkBoxCGNews = New System.Windows.Forms.CheckBox()
        Me.buttonCGBrowseStocks = New System.Windows.Forms.Button()
        Me.buttonCGBrowseWeather = New System.Windows.Forms.Button()
        Me.checkBoxCGStocks = New System.Windows.Forms.CheckBox()
        Me.buttonCGChangeTitle = New System.Windows.Forms.Button()
        Me.textBoxTitle = New System.Windows.Forms.TextBox()
        Me.checkBoxCGTitle = New System.Windows.Forms.CheckBox()
        Me.checkBoxCGLogo = New System.Windows.Forms.CheckBox()
        Me.panel2 = New System.Windows.Forms.Panel()
        Me.label1 = New System.Windows.Forms.Label()
        Me.label3 = New System.Windows.Forms.Label()
        Me.comboBoxCGDemoFile = New System.Windows.Forms.ComboBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.timerList = New System.Windows.Forms.Timer(Me.components)
        Me.labelInfo = New System.Windows.Forms.Label()
        Me.checkBoxBADemo = New System.Windows.Forms.CheckBox()
        CType(Me.trackAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackCurrent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelPreview.SuspendLayout()
        CType(Me.pictureBoxPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelAudio.SuspendLayout()
        CType(Me.trackBarAudio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelList.SuspendLayout()
        Me.panelControls.SuspendLayout()
        CType(Me.numericPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numericBitrate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictureLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel1.SuspendLayout()
        CType(Me.trackBarRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackBarLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.contextMenuFile.SuspendLayout()
        Me.panelStreaming.SuspendLayout()
        Me.panelOutput.SuspendLayout()
        Me.panel3.SuspendLayout()
        Me.panelTemplate.SuspendLayout()
        CType(Me.numericEnterTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numericShowTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        ' labelPosAll
        '
        Me.labelPosAll.BackColor = System.Drawing.SystemColors.ControlText
        Me.labelPosAll.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelPosAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.labelPosAll.ForeColor = System.Drawing.Color.Lime
        Me.labelPosAll.Location = New System.Drawing.Point(862, 697)
        Me.labelPosAll.Name = "labelPosAll"
        Me.labelPosAll.Size = New System.Drawing.Size(141, 23)
        Me.labelPosAll.TabIndex = 23
        Me.labelPosAll.Text = "00:00:00:00 / 00:00:00:00"
        Me.labelPosAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        ' imageIcons
        '
        Me.imageIcons.ImageStream = CType(resources.GetObject("imageIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.imageIcons.Images.SetKeyName(0, "")
        '
        ' timerPos
        '
        Me.timerPos.Interval = 40
        '
        ' trackAll
        '
        Me.trackAll.AutoSize = False
        Me.trackAll.LargeChange = 1
        Me.trackAll.Location = New System.Drawing.Point(532, 697)
        Me.trackAll.Maximum = 1000
        Me.trackAll.Name = "trackAll"
        Me.trackAll.Size = New System.Drawing.Size(325, 22)
        Me.trackAll.TabIndex = 22
        Me.trackAll.TickFrequency = 10
        Me.trackAll.TickStyle = System.Windows.Forms.TickStyle.None
        '
        ' columnPath
        '
        Me.columnPath.DisplayIndex = 7
        Me.columnPath.Text = "Path"
        Me.columnPath.Width = 150
        '
        ' labelFile
        '
        Me.labelFile.BackColor = System.Drawing.SystemColors.ControlText
        Me.labelFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.labelFile.ForeColor = System.Drawing.Color.Lime
        Me.labelFile.Location = New System.Drawing.Point(591, 640)
        Me.labelFile.Name = "labelFile"
        Me.labelFile.Size = New System.Drawing.Size(412, 23)
        Me.labelFile.TabIndex = 21
        Me.labelFile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        ' labelPosCur
        '
        Me.labelPosCur.BackColor = System.Drawing.SystemColors.ControlText
        Me.labelPosCur.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelPosCur.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.labelPosCur.ForeColor = System.Drawing.Color.Lime
        Me.labelPosCur.Location = New System.Drawing.Point(862, 668)
        Me.labelPosCur.Name = "labelPosCur"
        Me.labelPosCur.Size = New System.Drawing.Size(141, 23)
        Me.labelPosCur.TabIndex = 20
        Me.labelPosCur.Text = "00:00:00:00 / 00:00:00:00"
        Me.labelPosCur.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        ' trackCurrent
        '
        Me.trackCurrent.AutoSize = False
        Me.trackCurrent.LargeChange = 1
        Me.trackCurrent.Location = New System.Drawing.Point(532, 668)
        Me.trackCurrent.Maximum = 1000
        Me.trackCurrent.Name = "trackCurrent"
        Me.trackCurrent.Size = New System.Drawing.Size(325, 26)
        Me.trackCurrent.TabIndex = 19
        Me.trackCurrent.TickFrequency = 10
        Me.trackCurrent.TickStyle = System.Windows.Forms.TickStyle.None
        '
        ' columnFile
        '
        Me.columnFile.Text = "File"
        Me.columnFile.Width = 31
        '
        ' btResetAll
        '
        Me.btResetAll.BackColor = System.Drawing.SystemColors.Control
        Me.btResetAll.Location = New System.Drawing.Point(146, 0)
        Me.btResetAll.Name = "btResetAll"
        Me.btResetAll.Size = New System.Drawing.Size(67, 23)
        Me.btResetAll.TabIndex = 18
        Me.btResetAll.Text = "Clear"
        Me.btResetAll.UseVisualStyleBackColor = True
        '
        ' listFiles
        '
        Me.listFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {
        Me.columnFile,
        Me.columnIn,
        Me.columnOut,
        Me.columnStart,
        Me.columnDuration,
        Me.columnProps,
        Me.columnPath,
        Me.columnState})
        Me.listFiles.FullRowSelect = True
        Me.listFiles.GridLines = True
        Me.listFiles.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.listFiles.HideSelection = False
        Me.listFiles.LabelWrap = False
        Me.listFiles.Location = New System.Drawing.Point(0, 0)
        Me.listFiles.MultiSelect = False
        Me.listFiles.Name = "listFiles"
        Me.listFiles.Size = New System.Drawing.Size(273, 223)
        Me.listFiles.SmallImageList = Me.imageIcons
        Me.listFiles.TabIndex = 12
        Me.listFiles.UseCompatibleStateImageBehavior = False
        Me.listFiles.View = System.Windows.Forms.View.Details
        '
        ' columnIn
        '
        Me.columnIn.DisplayIndex = 2
        Me.columnIn.Text = "In"
        '
        ' columnOut
        '
        Me.columnOut.DisplayIndex = 3
        Me.columnOut.Text = "Out"
        '
        ' columnStart
        '
        Me.columnStart.DisplayIndex = 4
        Me.columnStart.Text = "Start"
        '
        ' columnDuration
        '
        Me.columnDuration.DisplayIndex = 5
        Me.columnDuration.Text = "Duration"
        '
        ' columnProps
        '
        Me.columnProps.DisplayIndex = 6
        Me.columnProps.Text = "Media Props"
        '
        ' columnState
        '
        Me.columnState.DisplayIndex = 1
        Me.columnState.Text = "State"
        '
        ' btStop
        '
        Me.btStop.BackColor = System.Drawing.SystemColors.Control
        Me.btStop.Location = New System.Drawing.Point(449, 638)
        Me.btStop.Name = "btStop"
        Me.btStop.Size = New System.Drawing.Size(82, 23)
        Me.btStop.TabIndex = 17
        Me.btStop.Text = "Stop"
        Me.btStop.UseVisualStyleBackColor = True
        '
        ' btPause
        '
        Me.btPause.BackColor = System.Drawing.SystemColors.Control
        Me.btPause.Location = New System.Drawing.Point(366, 638)
        Me.btPause.Name = "btPause"
        Me.btPause.Size = New System.Drawing.Size(82, 23)
        Me.btPause.TabIndex = 16
        Me.btPause.Text = "Pause"
        Me.btPause.UseVisualStyleBackColor = True
        '
        ' btPlay
        '
        Me.btPlay.BackColor = System.Drawing.SystemColors.Control
        Me.btPlay.Location = New System.Drawing.Point(283, 638)
        Me.btPlay.Name = "btPlay"
        Me.btPlay.Size = New System.Drawing.Size(82, 23)
        Me.btPlay.TabIndex = 15
        Me.btPlay.Text = "Play"
        Me.btPlay.UseVisualStyleBackColor = True
        '
        ' btAdd
        '
        Me.btAdd.BackColor = System.Drawing.SystemColors.Control
        Me.btAdd.Location = New System.Drawing.Point(0, 0)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(67, 23)
        Me.btAdd.TabIndex = 14
        Me.btAdd.Text = "Add File"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        ' panelPreview
        '
        Me.panelPreview.BackColor = System.Drawing.Color.DodgerBlue
        Me.panelPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelPreview.Controls.Add(Me.labelFileConvert)
        Me.panelPreview.Controls.Add(Me.pictureBoxPreview)
        Me.panelPreview.Controls.Add(Me.labelTest2)
        Me.panelPreview.Controls.Add(Me.labelTest)
        Me.panelPreview.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.panelPreview.Location = New System.Drawing.Point(284, 4)
        Me.panelPreview.Name = "panelPreview"
        Me.panelPreview.Size = New System.Drawing.Size(718, 576)
        Me.panelPreview.TabIndex = 13
        '
        ' labelFileConvert
        '
        Me.labelFileConvert.BackColor = System.Drawing.Color.Red
        Me.labelFileConvert.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.labelFileConvert.ForeColor = System.Drawing.Color.White
        Me.labelFileConvert.Location = New System.Drawing.Point(18, 551)
        Me.labelFileConvert.Name = "labelFileConvert"
        Me.labelFileConvert.Size = New System.Drawing.Size(215, 15)
        Me.labelFileConvert.TabIndex = 3
        Me.labelFileConvert.Text = "CONVERSION 0%"
        Me.labelFileConvert.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.labelFileConvert.Visible = False
        '
        ' pictureBoxPreview
        '
        Me.pictureBoxPreview.Location = New System.Drawing.Point(21, 18)
        Me.pictureBoxPreview.Name = "pictureBoxPreview"
        Me.pictureBoxPreview.Size = New System.Drawing.Size(256, 192)
        Me.pictureBoxPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pictureBoxPreview.TabIndex = 2
        Me.pictureBoxPreview.TabStop = False
        '
        ' labelTest2
        '
        Me.labelTest2.BackColor = System.Drawing.Color.Green
        Me.labelTest2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.labelTest2.ForeColor = System.Drawing.Color.White
        Me.labelTest2.Location = New System.Drawing.Point(253, 552)
        Me.labelTest2.Name = "labelTest2"
        Me.labelTest2.Size = New System.Drawing.Size(452, 15)
        Me.labelTest2.TabIndex = 1
        Me.labelTest2.Text = "TEST 2 - 0000"
        Me.labelTest2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.labelTest2.Visible = False
        '
        ' labelTest
        '
        Me.labelTest.BackColor = System.Drawing.Color.Green
        Me.labelTest.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.labelTest.ForeColor = System.Drawing.Color.White
        Me.labelTest.Location = New System.Drawing.Point(556, 533)
        Me.labelTest.Name = "labelTest"
        Me.labelTest.Size = New System.Drawing.Size(149, 15)
        Me.labelTest.TabIndex = 0
        Me.labelTest.Text = "TEST 1 - 0000"
        Me.labelTest.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.labelTest.Visible = False
        '
        ' checkLoop
        '
        Me.checkLoop.AutoSize = True
        Me.checkLoop.Checked = True
        Me.checkLoop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkLoop.Location = New System.Drawing.Point(539, 644)
        Me.checkLoop.Name = "checkLoop"
        Me.checkLoop.Size = New System.Drawing.Size(50, 17)
        Me.checkLoop.TabIndex = 25
        Me.checkLoop.Text = "Loop"
        Me.checkLoop.UseVisualStyleBackColor = True
        '
        ' comboOutput
        '
        Me.comboOutput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboOutput.FormattingEnabled = True
        Me.comboOutput.Location = New System.Drawing.Point(6, 23)
        Me.comboOutput.Name = "comboOutput"
        Me.comboOutput.Size = New System.Drawing.Size(259, 21)
        Me.comboOutput.TabIndex = 27
        '
        ' comboKeyInputBF
        '
        Me.comboKeyInputBF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboKeyInputBF.FormattingEnabled = True
        Me.comboKeyInputBF.Location = New System.Drawing.Point(159, 48)
        Me.comboKeyInputBF.Name = "comboKeyInputBF"
        Me.comboKeyInputBF.Size = New System.Drawing.Size(106, 21)
        Me.comboKeyInputBF.TabIndex = 33
        Me.comboKeyInputBF.Visible = False
        '
        ' comboKeyInputDL
        '
        Me.comboKeyInputDL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboKeyInputDL.FormattingEnabled = True
        Me.comboKeyInputDL.Location = New System.Drawing.Point(159, 48)
        Me.comboKeyInputDL.Name = "comboKeyInputDL"
        Me.comboKeyInputDL.Size = New System.Drawing.Size(106, 21)
        Me.comboKeyInputDL.TabIndex = 32
        '
        ' label21
        '
        Me.label21.Location = New System.Drawing.Point(122, 52)
        Me.label21.Name = "label21"
        Me.label21.Size = New System.Drawing.Size(36, 14)
        Me.label21.TabIndex = 31
        Me.label21.Text = "Input:"
        '
        ' comboBoxKeyType
        '
        Me.comboBoxKeyType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxKeyType.FormattingEnabled = True
        Me.comboBoxKeyType.Location = New System.Drawing.Point(53, 48)
        Me.comboBoxKeyType.Name = "comboBoxKeyType"
        Me.comboBoxKeyType.Size = New System.Drawing.Size(62, 21)
        Me.comboBoxKeyType.TabIndex = 30
        '
        ' label20
        '
        Me.label20.AutoSize = True
        Me.label20.Location = New System.Drawing.Point(11, 52)
        Me.label20.Name = "label20"
        Me.label20.Size = New System.Drawing.Size(42, 13)
        Me.label20.TabIndex = 29
        Me.label20.Text = "Keying:"
        '
        ' checkOutput
        '
        Me.checkOutput.AutoSize = True
        Me.checkOutput.Enabled = False
        Me.checkOutput.Location = New System.Drawing.Point(6, 4)
        Me.checkOutput.Name = "checkOutput"
        Me.checkOutput.Size = New System.Drawing.Size(110, 17)
        Me.checkOutput.TabIndex = 28
        Me.checkOutput.Text = "Output to Device:"
        Me.checkOutput.UseVisualStyleBackColor = True
        '
        ' buttonCG
        '
        Me.buttonCG.Enabled = False
        Me.buttonCG.Location = New System.Drawing.Point(862, 726)
        Me.buttonCG.Name = "buttonCG"
        Me.buttonCG.Size = New System.Drawing.Size(142, 23)
        Me.buttonCG.TabIndex = 29
        Me.buttonCG.Text = "Character Generator >>"
        Me.buttonCG.UseVisualStyleBackColor = True
        '
        ' fontDialogText
        '
        Me.fontDialogText.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        '
        ' openFileImage
        '
        Me.openFileImage.Filter = "Image Files (*.bmp,*.jpg,*.tga,*.gif,*.png,*.tif,*.wmf,*.rtf)|*.bmp;*.jpg;*.tga;*.g" & _
            "if;*.png;*.tif;*.wmf;*.rtf"
        '
        ' label11
        '
        Me.label11.Location = New System.Drawing.Point(3, 109)
        Me.label11.Name = "label11"
        Me.label11.Size = New System.Drawing.Size(75, 13)
        Me.label11.TabIndex = 39
        Me.label11.Text = "Resolution:"
        Me.label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        ' comboRes
        '
        Me.comboRes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboRes.FormattingEnabled = True
        Me.comboRes.Location = New System.Drawing.Point(80, 106)
        Me.comboRes.Name = "comboRes"
        Me.comboRes.Size = New System.Drawing.Size(150, 21)
        Me.comboRes.TabIndex = 40
        '
        ' imageList1
        '
        Me.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.imageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        ' label16
        '
        Me.label16.AutoSize = True
        Me.label16.Location = New System.Drawing.Point(4, 122)
        Me.label16.Name = "label16"
        Me.label16.Size = New System.Drawing.Size(21, 13)
        Me.label16.TabIndex = 42
        Me.label16.Text = "IN:"
        '
        ' label17
        '
        Me.label17.AutoSize = True
        Me.label17.Location = New System.Drawing.Point(98, 122)
        Me.label17.Name = "label17"
        Me.label17.Size = New System.Drawing.Size(33, 13)
        Me.label17.TabIndex = 44
        Me.label17.Text = "OUT:"
        '
        ' btSetInOut
        '
        Me.btSetInOut.Enabled = False
        Me.btSetInOut.Location = New System.Drawing.Point(201, 117)
        Me.btSetInOut.Name = "btSetInOut"
        Me.btSetInOut.Size = New System.Drawing.Size(72, 23)
        Me.btSetInOut.TabIndex = 46
        Me.btSetInOut.Text = "Set In/Out"
        Me.btSetInOut.UseVisualStyleBackColor = True
        '
        ' checkInOut
        '
        Me.checkInOut.AutoSize = True
        Me.checkInOut.Location = New System.Drawing.Point(26, 144)
        Me.checkInOut.Name = "checkInOut"
        Me.checkInOut.Size = New System.Drawing.Size(158, 17)
        Me.checkInOut.TabIndex = 47
        Me.checkInOut.Text = "Aplly IN / OUT  for new files"
        Me.checkInOut.UseVisualStyleBackColor = True
        '
        ' buttonTest
        '
        Me.buttonTest.Location = New System.Drawing.Point(713, 331)
        Me.buttonTest.Name = "buttonTest"
        Me.buttonTest.Size = New System.Drawing.Size(94, 23)
        Me.buttonTest.TabIndex = 49
        Me.buttonTest.Text = "Stress Test 1"
        Me.buttonTest.UseVisualStyleBackColor = True
        '
        ' buttonRemove
        '
        Me.buttonRemove.Location = New System.Drawing.Point(73, 0)
        Me.buttonRemove.Name = "buttonRemove"
        Me.buttonRemove.Size = New System.Drawing.Size(67, 23)
        Me.buttonRemove.TabIndex = 79
        Me.buttonRemove.Text = "Remove"
        Me.buttonRemove.UseVisualStyleBackColor = True
        '
        ' panelAudio
        '
        Me.panelAudio.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.panelAudio.Controls.Add(Me.trackBarAudio)
        Me.panelAudio.Controls.Add(Me.labelAudioVolume)
        Me.panelAudio.Controls.Add(Me.checkBoxAudio)
        Me.panelAudio.Location = New System.Drawing.Point(284, 726)
        Me.panelAudio.Name = "panelAudio"
        Me.panelAudio.Size = New System.Drawing.Size(247, 23)
        Me.panelAudio.TabIndex = 90
        '
        ' trackBarAudio
        '
        Me.trackBarAudio.AutoSize = False
        Me.trackBarAudio.Location = New System.Drawing.Point(96, 4)
        Me.trackBarAudio.Maximum = 100
        Me.trackBarAudio.Name = "trackBarAudio"
        Me.trackBarAudio.Size = New System.Drawing.Size(111, 20)
        Me.trackBarAudio.TabIndex = 87
        Me.trackBarAudio.TickStyle = System.Windows.Forms.TickStyle.None
        Me.trackBarAudio.Value = 100
        '
        ' labelAudioVolume
        '
        Me.labelAudioVolume.AutoSize = True
        Me.labelAudioVolume.Location = New System.Drawing.Point(207, 5)
        Me.labelAudioVolume.Name = "labelAudioVolume"
        Me.labelAudioVolume.Size = New System.Drawing.Size(33, 13)
        Me.labelAudioVolume.TabIndex = 88
        Me.labelAudioVolume.Text = "100%"
        '
        ' checkBoxAudio
        '
        Me.checkBoxAudio.AutoSize = True
        Me.checkBoxAudio.Checked = True
        Me.checkBoxAudio.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkBoxAudio.Location = New System.Drawing.Point(6, 4)
        Me.checkBoxAudio.Name = "checkBoxAudio"
        Me.checkBoxAudio.Size = New System.Drawing.Size(94, 17)
        Me.checkBoxAudio.TabIndex = 83
        Me.checkBoxAudio.Text = "Audio Preview"
        Me.checkBoxAudio.UseVisualStyleBackColor = True
        '
        ' checkKeepAspect
        '
        Me.checkKeepAspect.AutoSize = True
        Me.checkKeepAspect.Location = New System.Drawing.Point(540, 731)
        Me.checkKeepAspect.Name = "checkKeepAspect"
        Me.checkKeepAspect.Size = New System.Drawing.Size(69, 17)
        Me.checkKeepAspect.TabIndex = 93
        Me.checkKeepAspect.Text = "Keep AR"
        Me.checkKeepAspect.UseVisualStyleBackColor = True
        '
        ' buttonFullScreen
        '
        Me.buttonFullScreen.Location = New System.Drawing.Point(763, 726)
        Me.buttonFullScreen.Name = "buttonFullScreen"
        Me.buttonFullScreen.Size = New System.Drawing.Size(93, 23)
        Me.buttonFullScreen.TabIndex = 92
        Me.buttonFullScreen.Text = "Full Screen"
        Me.buttonFullScreen.UseVisualStyleBackColor = True
        '
        ' buttonExpand
        '
        Me.buttonExpand.Location = New System.Drawing.Point(146, 87)
        Me.buttonExpand.Name = "buttonExpand"
        Me.buttonExpand.Size = New System.Drawing.Size(126, 23)
        Me.buttonExpand.TabIndex = 94
        Me.buttonExpand.Text = "Playlist >>"
        Me.buttonExpand.UseVisualStyleBackColor = True
        '
        ' panelList
        '
        Me.panelList.Controls.Add(Me.buttonTest2)
        Me.panelList.Controls.Add(Me.buttonLoad)
        Me.panelList.Controls.Add(Me.buttonSave)
        Me.panelList.Controls.Add(Me.panelControls)
        Me.panelList.Controls.Add(Me.listFiles)
        Me.panelList.Controls.Add(Me.buttonTest)
        Me.panelList.Controls.Add(Me.checkBoxSepAV)
        Me.panelList.Controls.Add(Me.checkBoxNoCheck)
        Me.panelList.Location = New System.Drawing.Point(6, 181)
        Me.panelList.Name = "panelList"
        Me.panelList.Size = New System.Drawing.Size(275, 397)
        Me.panelList.TabIndex = 95
        '
        ' buttonTest2
        '
        Me.buttonTest2.Location = New System.Drawing.Point(713, 359)
        Me.buttonTest2.Name = "buttonTest2"
        Me.buttonTest2.Size = New System.Drawing.Size(94, 23)
        Me.buttonTest2.TabIndex = 98
        Me.buttonTest2.Text = "Stress Test 2"
        Me.buttonTest2.UseVisualStyleBackColor = True
        '
        ' buttonLoad
        '
        Me.buttonLoad.Location = New System.Drawing.Point(713, 275)
        Me.buttonLoad.Name = "buttonLoad"
        Me.buttonLoad.Size = New System.Drawing.Size(94, 23)
        Me.buttonLoad.TabIndex = 97
        Me.buttonLoad.Text = "Load Playlist"
        Me.buttonLoad.UseVisualStyleBackColor = True
        '
        ' buttonSave
        '
        Me.buttonSave.Location = New System.Drawing.Point(713, 303)
        Me.buttonSave.Name = "buttonSave"
        Me.buttonSave.Size = New System.Drawing.Size(94, 23)
        Me.buttonSave.TabIndex = 96
        Me.buttonSave.Text = "Save Playlist"
        Me.buttonSave.UseVisualStyleBackColor = True
        '
        ' panelControls
        '
        Me.panelControls.BackColor = System.Drawing.Color.Transparent
        Me.panelControls.Controls.Add(Me.comboBoxTag)
        Me.panelControls.Controls.Add(Me.buttonAddTag)
        Me.panelControls.Controls.Add(Me.button1)
        Me.panelControls.Controls.Add(Me.comboBoxMGSink)
        Me.panelControls.Controls.Add(Me.buttonAddSink)
        Me.panelControls.Controls.Add(Me.textBoxOut)
        Me.panelControls.Controls.Add(Me.textBoxIn)
        Me.panelControls.Controls.Add(Me.btAdd)
        Me.panelControls.Controls.Add(Me.buttonDown)
        Me.panelControls.Controls.Add(Me.btResetAll)
        Me.panelControls.Controls.Add(Me.buttonExpand)
        Me.panelControls.Controls.Add(Me.checkInOut)
        Me.panelControls.Controls.Add(Me.btSetInOut)
        Me.panelControls.Controls.Add(Me.buttonRemove)
        Me.panelControls.Controls.Add(Me.label16)
        Me.panelControls.Controls.Add(Me.buttonUp)
        Me.panelControls.Controls.Add(Me.label17)
        Me.panelControls.Location = New System.Drawing.Point(0, 229)
        Me.panelControls.Name = "panelControls"
        Me.panelControls.Size = New System.Drawing.Size(274, 168)
        Me.panelControls.TabIndex = 95
        '
        ' comboBoxTag
        '
        Me.comboBoxTag.FormattingEnabled = True
        Me.comboBoxTag.Location = New System.Drawing.Point(74, 59)
        Me.comboBoxTag.Name = "comboBoxTag"
        Me.comboBoxTag.Size = New System.Drawing.Size(197, 21)
        Me.comboBoxTag.TabIndex = 102
        '
        ' buttonAddTag
        '
        Me.buttonAddTag.Location = New System.Drawing.Point(0, 58)
        Me.buttonAddTag.Name = "buttonAddTag"
        Me.buttonAddTag.Size = New System.Drawing.Size(67, 23)
        Me.buttonAddTag.TabIndex = 101
        Me.buttonAddTag.Text = "Add tag"
        Me.buttonAddTag.UseVisualStyleBackColor = True
        '
        ' button1
        '
        Me.button1.Location = New System.Drawing.Point(0, 87)
        Me.button1.Name = "button1"
        Me.button1.Size = New System.Drawing.Size(140, 23)
        Me.button1.TabIndex = 100
        Me.button1.Text = "Broadcast automation"
        Me.button1.UseVisualStyleBackColor = True
        '
        ' comboBoxMGSink
        '
        Me.comboBoxMGSink.FormattingEnabled = True
        Me.comboBoxMGSink.Location = New System.Drawing.Point(74, 29)
        Me.comboBoxMGSink.Name = "comboBoxMGSink"
        Me.comboBoxMGSink.Size = New System.Drawing.Size(198, 21)
        Me.comboBoxMGSink.TabIndex = 99
        '
        ' buttonAddSink
        '
        Me.buttonAddSink.BackColor = System.Drawing.SystemColors.Control
        Me.buttonAddSink.Location = New System.Drawing.Point(0, 28)
        Me.buttonAddSink.Name = "buttonAddSink"
        Me.buttonAddSink.Size = New System.Drawing.Size(67, 23)
        Me.buttonAddSink.TabIndex = 97
        Me.buttonAddSink.Text = "Add URL"
        Me.buttonAddSink.UseVisualStyleBackColor = True
        '
        ' textBoxOut
        '
        Me.textBoxOut.Location = New System.Drawing.Point(130, 119)
        Me.textBoxOut.Name = "textBoxOut"
        Me.textBoxOut.Size = New System.Drawing.Size(64, 20)
        Me.textBoxOut.TabIndex = 96
        Me.textBoxOut.Text = "10:00:00:00"
        Me.textBoxOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        ' textBoxIn
        '
        Me.textBoxIn.Location = New System.Drawing.Point(26, 119)
        Me.textBoxIn.Name = "textBoxIn"
        Me.textBoxIn.Size = New System.Drawing.Size(64, 20)
        Me.textBoxIn.TabIndex = 95
        Me.textBoxIn.Text = "00:00:00:00"
        Me.textBoxIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        ' buttonDown
        '
        Me.buttonDown.Image = Global.SeamlessPlayback2.SeamlessPlayback2.My.Resources.Resources.icon_dow
        Me.buttonDown.Location = New System.Drawing.Point(248, 0)
        Me.buttonDown.Name = "buttonDown"
        Me.buttonDown.Size = New System.Drawing.Size(25, 23)
        Me.buttonDown.TabIndex = 78
        Me.buttonDown.UseVisualStyleBackColor = True
        '
        ' buttonUp
        '
        Me.buttonUp.Image = Global.SeamlessPlayback2.SeamlessPlayback2.My.Resources.Resources.icon_up
        Me.buttonUp.Location = New System.Drawing.Point(219, 0)
        Me.buttonUp.Name = "buttonUp"
        Me.buttonUp.Size = New System.Drawing.Size(25, 23)
        Me.buttonUp.TabIndex = 77
        Me.buttonUp.UseVisualStyleBackColor = True
        '
        ' checkBoxSepAV
        '
        Me.checkBoxSepAV.AutoSize = True
        Me.checkBoxSepAV.Location = New System.Drawing.Point(16, 299)
        Me.checkBoxSepAV.Name = "checkBoxSepAV"
        Me.checkBoxSepAV.Size = New System.Drawing.Size(152, 17)
        Me.checkBoxSepAV.TabIndex = 100
        Me.checkBoxSepAV.Text = "Separate Audio/Video files"
        Me.checkBoxSepAV.UseVisualStyleBackColor = True
        '
        ' checkBoxNoCheck
        '
        Me.checkBoxNoCheck.AutoSize = True
        Me.checkBoxNoCheck.Location = New System.Drawing.Point(16, 275)
        Me.checkBoxNoCheck.Name = "checkBoxNoCheck"
        Me.checkBoxNoCheck.Size = New System.Drawing.Size(131, 17)
        Me.checkBoxNoCheck.TabIndex = 99
        Me.checkBoxNoCheck.Text = "Not check file at open"
        Me.checkBoxNoCheck.UseVisualStyleBackColor = True
        '
        ' saveFileDialog
        '
        Me.saveFileDialog.DefaultExt = "mlp"
        Me.saveFileDialog.FileName = "playlist.mlp"
        Me.saveFileDialog.Filter = "MG Playout Files (*.mlp) | *.mlp"
        '
        ' openFileDialog
        '
        Me.openFileDialog.DefaultExt = "mlp"
        Me.openFileDialog.Filter = "MG Playout Files (*.mlp) | *.mlp"
        '
        ' toolTipTest
        '
        Me.toolTipTest.IsBalloon = True
        Me.toolTipTest.ToolTipTitle = "Randon switch between file with 100 msec interval"
        '
        ' toolTip2
        '
        Me.toolTip2.ToolTipTitle = "Random set postion in whole playlist with 100 msec interval"
        '
        ' imageListPreview
        '
        Me.imageListPreview.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imageListPreview.ImageSize = New System.Drawing.Size(256, 192)
        Me.imageListPreview.TransparentColor = System.Drawing.Color.Transparent
        '
        ' label18
        '
        Me.label18.Location = New System.Drawing.Point(62, 3)
        Me.label18.Name = "label18"
        Me.label18.Size = New System.Drawing.Size(29, 20)
        Me.label18.TabIndex = 41
        Me.label18.Text = "Port:"
        Me.label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        ' numericPort
        '
        Me.numericPort.Cursor = System.Windows.Forms.Cursors.Default
        Me.numericPort.Location = New System.Drawing.Point(92, 4)
        Me.numericPort.Maximum = New Decimal(New Integer() {
        65535,
        0,
        0,
        0})
        Me.numericPort.Name = "numericPort"
        Me.numericPort.Size = New System.Drawing.Size(46, 20)
        Me.numericPort.TabIndex = 40
        Me.numericPort.Value = New Decimal(New Integer() {
        8080,
        0,
        0,
        0})
        '
        ' label13
        '
        Me.label13.Location = New System.Drawing.Point(143, 4)
        Me.label13.Name = "label13"
        Me.label13.Size = New System.Drawing.Size(40, 20)
        Me.label13.TabIndex = 38
        Me.label13.Text = "Bitrate:"
        Me.label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        ' numericBitrate
        '
        Me.numericBitrate.Cursor = System.Windows.Forms.Cursors.Default
        Me.numericBitrate.Increment = New Decimal(New Integer() {
        100,
        0,
        0,
        0})
        Me.numericBitrate.Location = New System.Drawing.Point(183, 5)
        Me.numericBitrate.Maximum = New Decimal(New Integer() {
        10000,
        0,
        0,
        0})
        Me.numericBitrate.Name = "numericBitrate"
        Me.numericBitrate.Size = New System.Drawing.Size(56, 20)
        Me.numericBitrate.TabIndex = 37
        Me.numericBitrate.Value = New Decimal(New Integer() {
        2048,
        0,
        0,
        0})
        '
        ' label15
        '
        Me.label15.Location = New System.Drawing.Point(243, 5)
        Me.label15.Name = "label15"
        Me.label15.Size = New System.Drawing.Size(32, 20)
        Me.label15.TabIndex = 36
        Me.label15.Text = "Kbps"
        Me.label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        ' checkBoxHTTP
        '
        Me.checkBoxHTTP.AutoSize = True
        Me.checkBoxHTTP.Location = New System.Drawing.Point(7, 6)
        Me.checkBoxHTTP.Name = "checkBoxHTTP"
        Me.checkBoxHTTP.Size = New System.Drawing.Size(55, 17)
        Me.checkBoxHTTP.TabIndex = 28
        Me.checkBoxHTTP.Text = "HTTP"
        Me.checkBoxHTTP.UseVisualStyleBackColor = True
        '
        ' buttonConvert
        '
        Me.buttonConvert.Enabled = False
        Me.buttonConvert.Location = New System.Drawing.Point(5, 726)
        Me.buttonConvert.Name = "buttonConvert"
        Me.buttonConvert.Size = New System.Drawing.Size(153, 23)
        Me.buttonConvert.TabIndex = 96
        Me.buttonConvert.Text = "Convert to WMV or AVI File"
        Me.buttonConvert.UseVisualStyleBackColor = True
        '
        ' saveFileConvert
        '
        Me.saveFileConvert.DefaultExt = "wmv"
        Me.saveFileConvert.Filter = "Windows Media Files (*.wmv,*.asf)|*.wmv;*.asf|AVI Files (*.avi)|*.avi"
        '
        ' comboBoxBack
        '
        Me.comboBoxBack.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxBack.FormattingEnabled = True
        Me.comboBoxBack.Location = New System.Drawing.Point(80, 130)
        Me.comboBoxBack.Name = "comboBoxBack"
        Me.comboBoxBack.Size = New System.Drawing.Size(199, 21)
        Me.comboBoxBack.TabIndex = 98
        '
        ' label19
        '
        Me.label19.Location = New System.Drawing.Point(3, 133)
        Me.label19.Name = "label19"
        Me.label19.Size = New System.Drawing.Size(75, 13)
        Me.label19.TabIndex = 97
        Me.label19.Text = "Background:"
        Me.label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        ' pictureLogo
        '
        Me.pictureLogo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pictureLogo.Image = CType(resources.GetObject("pictureLogo.Image"), System.Drawing.Image)
        Me.pictureLogo.InitialImage = CType(resources.GetObject("pictureLogo.InitialImage"), System.Drawing.Image)
        Me.pictureLogo.Location = New System.Drawing.Point(51, 5)
        Me.pictureLogo.Name = "pictureLogo"
        Me.pictureLogo.Size = New System.Drawing.Size(193, 50)
        Me.pictureLogo.TabIndex = 24
        Me.pictureLogo.TabStop = False
        '
        ' panel1
        '
        Me.panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.panel1.Controls.Add(Me.labelLevelRight)
        Me.panel1.Controls.Add(Me.trackBarRight)
        Me.panel1.Controls.Add(Me.label22)
        Me.panel1.Controls.Add(Me.labelLevelLeft)
        Me.panel1.Controls.Add(Me.trackBarLeft)
        Me.panel1.Controls.Add(Me.label23)
        Me.panel1.Location = New System.Drawing.Point(283, 664)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(248, 55)
        Me.panel1.TabIndex = 100
        '
        ' labelLevelRight
        '
        Me.labelLevelRight.BackColor = System.Drawing.Color.Lime
        Me.labelLevelRight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelLevelRight.Location = New System.Drawing.Point(38, 31)
        Me.labelLevelRight.Name = "labelLevelRight"
        Me.labelLevelRight.Size = New System.Drawing.Size(200, 6)
        Me.labelLevelRight.TabIndex = 101
        '
        ' trackBarRight
        '
        Me.trackBarRight.AutoSize = False
        Me.trackBarRight.Location = New System.Drawing.Point(34, 28)
        Me.trackBarRight.Maximum = 30
        Me.trackBarRight.Minimum = -60
        Me.trackBarRight.Name = "trackBarRight"
        Me.trackBarRight.Size = New System.Drawing.Size(211, 18)
        Me.trackBarRight.TabIndex = 100
        Me.trackBarRight.TickFrequency = 10
        Me.trackBarRight.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        ' label22
        '
        Me.label22.AutoSize = True
        Me.label22.Location = New System.Drawing.Point(3, 31)
        Me.label22.Name = "label22"
        Me.label22.Size = New System.Drawing.Size(35, 13)
        Me.label22.TabIndex = 99
        Me.label22.Text = "Right:"
        '
        ' labelLevelLeft
        '
        Me.labelLevelLeft.BackColor = System.Drawing.Color.Lime
        Me.labelLevelLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelLevelLeft.Location = New System.Drawing.Point(38, 9)
        Me.labelLevelLeft.Name = "labelLevelLeft"
        Me.labelLevelLeft.Size = New System.Drawing.Size(200, 6)
        Me.labelLevelLeft.TabIndex = 57
        '
        ' trackBarLeft
        '
        Me.trackBarLeft.AutoSize = False
        Me.trackBarLeft.Location = New System.Drawing.Point(34, 6)
        Me.trackBarLeft.Maximum = 30
        Me.trackBarLeft.Minimum = -60
        Me.trackBarLeft.Name = "trackBarLeft"
        Me.trackBarLeft.Size = New System.Drawing.Size(212, 18)
        Me.trackBarLeft.TabIndex = 98
        Me.trackBarLeft.TickFrequency = 10
        Me.trackBarLeft.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        ' label23
        '
        Me.label23.AutoSize = True
        Me.label23.Location = New System.Drawing.Point(10, 9)
        Me.label23.Name = "label23"
        Me.label23.Size = New System.Drawing.Size(28, 13)
        Me.label23.TabIndex = 97
        Me.label23.Text = "Left:"
        '
        ' timerVU
        '
        '
        ' label32
        '
        Me.label32.AutoSize = True
        Me.label32.Location = New System.Drawing.Point(287, 588)
        Me.label32.Name = "label32"
        Me.label32.Size = New System.Drawing.Size(75, 13)
        Me.label32.TabIndex = 104
        Me.label32.Text = "Preview Type:"
        '
        ' comboBoxPreviewType
        '
        Me.comboBoxPreviewType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxPreviewType.FormattingEnabled = True
        Me.comboBoxPreviewType.Location = New System.Drawing.Point(366, 585)
        Me.comboBoxPreviewType.Name = "comboBoxPreviewType"
        Me.comboBoxPreviewType.Size = New System.Drawing.Size(163, 21)
        Me.comboBoxPreviewType.TabIndex = 33
        '
        ' labelVidQ
        '
        Me.labelVidQ.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.labelVidQ.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labelVidQ.Location = New System.Drawing.Point(538, 584)
        Me.labelVidQ.Name = "labelVidQ"
        Me.labelVidQ.Size = New System.Drawing.Size(464, 21)
        Me.labelVidQ.TabIndex = 107
        Me.labelVidQ.Text = "Video:"
        Me.labelVidQ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        ' labelAudQ
        '
        Me.labelAudQ.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.labelAudQ.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labelAudQ.Location = New System.Drawing.Point(538, 612)
        Me.labelAudQ.Name = "labelAudQ"
        Me.labelAudQ.Size = New System.Drawing.Size(464, 21)
        Me.labelAudQ.TabIndex = 108
        Me.labelAudQ.Text = "Audio:"
        Me.labelAudQ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        ' timerStat
        '
        Me.timerStat.Interval = 1000
        '
        ' checkPreview
        '
        Me.checkPreview.AutoSize = True
        Me.checkPreview.Checked = True
        Me.checkPreview.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkPreview.Location = New System.Drawing.Point(611, 731)
        Me.checkPreview.Name = "checkPreview"
        Me.checkPreview.Size = New System.Drawing.Size(94, 17)
        Me.checkPreview.TabIndex = 109
        Me.checkPreview.Text = "Video Preview"
        Me.checkPreview.UseVisualStyleBackColor = True
        '
        ' buttonSecondPreview
        '
        Me.buttonSecondPreview.Location = New System.Drawing.Point(366, 611)
        Me.buttonSecondPreview.Name = "buttonSecondPreview"
        Me.buttonSecondPreview.Size = New System.Drawing.Size(164, 23)
        Me.buttonSecondPreview.TabIndex = 110
        Me.buttonSecondPreview.Text = "Secondary Preview"
        Me.buttonSecondPreview.UseVisualStyleBackColor = True
        '
        ' checkBoxDoubleBuffering
        '
        Me.checkBoxDoubleBuffering.AutoSize = True
        Me.checkBoxDoubleBuffering.Checked = True
        Me.checkBoxDoubleBuffering.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkBoxDoubleBuffering.Location = New System.Drawing.Point(208, 158)
        Me.checkBoxDoubleBuffering.Name = "checkBoxDoubleBuffering"
        Me.checkBoxDoubleBuffering.Size = New System.Drawing.Size(73, 17)
        Me.checkBoxDoubleBuffering.TabIndex = 111
        Me.checkBoxDoubleBuffering.Text = "Dbl Buffer"
        Me.checkBoxDoubleBuffering.UseVisualStyleBackColor = True
        '
        ' buttonCaptureFrame
        '
        Me.buttonCaptureFrame.Location = New System.Drawing.Point(164, 726)
        Me.buttonCaptureFrame.Name = "buttonCaptureFrame"
        Me.buttonCaptureFrame.Size = New System.Drawing.Size(107, 23)
        Me.buttonCaptureFrame.TabIndex = 112
        Me.buttonCaptureFrame.Text = "Capture Frame"
        Me.buttonCaptureFrame.UseVisualStyleBackColor = True
        '
        ' comboBoxAud
        '
        Me.comboBoxAud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxAud.FormattingEnabled = True
        Me.comboBoxAud.Location = New System.Drawing.Point(233, 106)
        Me.comboBoxAud.Name = "comboBoxAud"
        Me.comboBoxAud.Size = New System.Drawing.Size(46, 21)
        Me.comboBoxAud.TabIndex = 113
        '
        ' contextMenuFile
        '
        Me.contextMenuFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {
        Me.trimmerColorsDialogToolStripMenuItem,
        Me.switchToFileToolStripMenuItem,
        Me.removeFileToolStripMenuItem,
        Me.refereshListToolStripMenuItem})
        Me.contextMenuFile.Name = "contextMenuFile"
        Me.contextMenuFile.Size = New System.Drawing.Size(208, 92)
        '
        ' trimmerColorsDialogToolStripMenuItem
        '
        Me.trimmerColorsDialogToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.trimmerColorsDialogToolStripMenuItem.Name = "trimmerColorsDialogToolStripMenuItem"
        Me.trimmerColorsDialogToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.trimmerColorsDialogToolStripMenuItem.Text = "&Trimmer && Colors Dialog"
        '
        ' switchToFileToolStripMenuItem
        '
        Me.switchToFileToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.switchToFileToolStripMenuItem.DoubleClickEnabled = True
        Me.switchToFileToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.switchToFileToolStripMenuItem.Name = "switchToFileToolStripMenuItem"
        Me.switchToFileToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.switchToFileToolStripMenuItem.Text = "&Switch to file"
        '
        ' removeFileToolStripMenuItem
        '
        Me.removeFileToolStripMenuItem.Name = "removeFileToolStripMenuItem"
        Me.removeFileToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.removeFileToolStripMenuItem.Text = "Remove File"
        '
        ' refereshListToolStripMenuItem
        '
        Me.refereshListToolStripMenuItem.Name = "refereshListToolStripMenuItem"
        Me.refereshListToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.refereshListToolStripMenuItem.Text = "Referesh List"
        '
        ' panelStreaming
        '
        Me.panelStreaming.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.panelStreaming.Controls.Add(Me.textBoxRTMPLink)
        Me.panelStreaming.Controls.Add(Me.checkBoxRTMP)
        Me.panelStreaming.Controls.Add(Me.label18)
        Me.panelStreaming.Controls.Add(Me.checkBoxHTTP)
        Me.panelStreaming.Controls.Add(Me.numericPort)
        Me.panelStreaming.Controls.Add(Me.label13)
        Me.panelStreaming.Controls.Add(Me.label15)
        Me.panelStreaming.Controls.Add(Me.numericBitrate)
        Me.panelStreaming.Location = New System.Drawing.Point(5, 582)
        Me.panelStreaming.Name = "panelStreaming"
        Me.panelStreaming.Size = New System.Drawing.Size(275, 55)
        Me.panelStreaming.TabIndex = 102
        '
        ' textBoxRTMPLink
        '
        Me.textBoxRTMPLink.Location = New System.Drawing.Point(65, 27)
        Me.textBoxRTMPLink.Name = "textBoxRTMPLink"
        Me.textBoxRTMPLink.Size = New System.Drawing.Size(201, 20)
        Me.textBoxRTMPLink.TabIndex = 43
        Me.textBoxRTMPLink.Text = "rtmp://<user>:<password>@stream.example/live/ml-test"
        '
        ' checkBoxRTMP
        '
        Me.checkBoxRTMP.AutoSize = True
        Me.checkBoxRTMP.Location = New System.Drawing.Point(7, 30)
        Me.checkBoxRTMP.Name = "checkBoxRTMP"
        Me.checkBoxRTMP.Size = New System.Drawing.Size(57, 17)
        Me.checkBoxRTMP.TabIndex = 42
        Me.checkBoxRTMP.Text = "RTMP"
        Me.checkBoxRTMP.UseVisualStyleBackColor = True
        '
        ' panelOutput
        '
        Me.panelOutput.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.panelOutput.Controls.Add(Me.comboKeyInputDL)
        Me.panelOutput.Controls.Add(Me.comboKeyInputBF)
        Me.panelOutput.Controls.Add(Me.checkOutput)
        Me.panelOutput.Controls.Add(Me.comboOutput)
        Me.panelOutput.Controls.Add(Me.label21)
        Me.panelOutput.Controls.Add(Me.label20)
        Me.panelOutput.Controls.Add(Me.comboBoxKeyType)
        Me.panelOutput.Location = New System.Drawing.Point(5, 644)
        Me.panelOutput.Name = "panelOutput"
        Me.panelOutput.Size = New System.Drawing.Size(275, 76)
        Me.panelOutput.TabIndex = 128
        '
        ' timerStreaming
        '
        '
        ' panel3
        '
        Me.panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.panel3.Controls.Add(Me.label14)
        Me.panel3.Location = New System.Drawing.Point(1008, 512)
        Me.panel3.Name = "panel3"
        Me.panel3.Size = New System.Drawing.Size(265, 39)
        Me.panel3.TabIndex = 137
        '
        ' label14
        '
        Me.label14.AutoSize = True
        Me.label14.Location = New System.Drawing.Point(5, 5)
        Me.label14.Name = "label14"
        Me.label14.Size = New System.Drawing.Size(106, 26)
        Me.label14.TabIndex = 4
        Me.label14.Text = "Manul CG Controlling" & vbCrLf & "(advanced)"
        '
        ' buttonCGConfig
        '
        Me.buttonCGConfig.Location = New System.Drawing.Point(1008, 557)
        Me.buttonCGConfig.Name = "buttonCGConfig"
        Me.buttonCGConfig.Size = New System.Drawing.Size(129, 23)
        Me.buttonCGConfig.TabIndex = 136
        Me.buttonCGConfig.Text = "Show CG Config Panel"
        Me.buttonCGConfig.UseVisualStyleBackColor = True
        '
        ' buttonCGShowPP
        '
        Me.buttonCGShowPP.Location = New System.Drawing.Point(1144, 557)
        Me.buttonCGShowPP.Name = "buttonCGShowPP"
        Me.buttonCGShowPP.Size = New System.Drawing.Size(129, 23)
        Me.buttonCGShowPP.TabIndex = 135
        Me.buttonCGShowPP.Text = "Show CG Property Page"
        Me.buttonCGShowPP.UseVisualStyleBackColor = True
        '
        ' checkBoxCGDemo
        '
        Me.checkBoxCGDemo.AutoSize = True
        Me.checkBoxCGDemo.Location = New System.Drawing.Point(1009, 4)
        Me.checkBoxCGDemo.Name = "checkBoxCGDemo"
        Me.checkBoxCGDemo.Size = New System.Drawing.Size(119, 17)
        Me.checkBoxCGDemo.TabIndex = 134
        Me.checkBoxCGDemo.Text = "Enable Demo mode"
        Me.checkBoxCGDemo.UseVisualStyleBackColor = True
        '
        ' panelTemplate
        '
        Me.panelTemplate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.panelTemplate.Controls.Add(Me.labelWarn)
        Me.panelTemplate.Controls.Add(Me.buttonCGLoad)
        Me.panelTemplate.Controls.Add(Me.label10)
        Me.panelTemplate.Controls.Add(Me.numericEnterTime)
        Me.panelTemplate.Controls.Add(Me.label9)
        Me.panelTemplate.Controls.Add(Me.label8)
        Me.panelTemplate.Controls.Add(Me.numericShowTime)
        Me.panelTemplate.Controls.Add(Me.label7)
        Me.panelTemplate.Controls.Add(Me.buttonCGShowBanner)
        Me.panelTemplate.Controls.Add(Me.textBoxBannerContent)
        Me.panelTemplate.Controls.Add(Me.label6)
        Me.panelTemplate.Controls.Add(Me.textBoxBannerTitle)
        Me.panelTemplate.Controls.Add(Me.label5)
        Me.panelTemplate.Controls.Add(Me.label4)
        Me.panelTemplate.Controls.Add(Me.buttonCGBrowseNews)
        Me.panelTemplate.Controls.Add(Me.checkBoxCGNews)
        Me.panelTemplate.Controls.Add(Me.buttonCGBrowseStocks)
        Me.panelTemplate.Controls.Add(Me.buttonCGBrowseWeather)
        Me.panelTemplate.Controls.Add(Me.checkBoxCGStocks)
        Me.panelTemplate.Controls.Add(Me.buttonCGChangeTitle)
        Me.panelTemplate.Controls.Add(Me.textBoxTitle)
        Me.panelTemplate.Controls.Add(Me.checkBoxCGTitle)
        Me.panelTemplate.Controls.Add(Me.checkBoxCGLogo)
        Me.panelTemplate.Controls.Add(Me.panel2)
        Me.panelTemplate.Controls.Add(Me.comboBoxCGDemoFile)
        Me.panelTemplate.Controls.Add(Me.label2)
        Me.panelTemplate.Enabled = False
        Me.panelTemplate.Location = New System.Drawing.Point(1008, 23)
        Me.panelTemplate.Name = "panelTemplate"
        Me.panelTemplate.Size = New System.Drawing.Size(265, 450)
        Me.panelTemplate.TabIndex = 133
        '
        ' labelWarn
        '
        Me.labelWarn.BackColor = System.Drawing.Color.Red
        Me.labelWarn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.labelWarn.ForeColor = System.Drawing.Color.White
        Me.labelWarn.Location = New System.Drawing.Point(6, 70)
        Me.labelWarn.Name = "labelWarn"
        Me.labelWarn.Size = New System.Drawing.Size(254, 17)
        Me.labelWarn.TabIndex = 26
        Me.labelWarn.Text = "Note: After load some changes may be lost"
        Me.labelWarn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        ' buttonCGLoad
        '
        Me.buttonCGLoad.Location = New System.Drawing.Point(204, 45)
        Me.buttonCGLoad.Name = "buttonCGLoad"
        Me.buttonCGLoad.Size = New System.Drawing.Size(56, 23)
        Me.buttonCGLoad.TabIndex = 25
        Me.buttonCGLoad.Text = "Load"
        Me.buttonCGLoad.UseVisualStyleBackColor = True
        '
        ' label10
        '
        Me.label10.AutoSize = True
        Me.label10.Location = New System.Drawing.Point(213, 99)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(47, 13)
        Me.label10.TabIndex = 24
        Me.label10.Text = "seconds"
        '
        ' numericEnterTime
        '
        Me.numericEnterTime.DecimalPlaces = 2
        Me.numericEnterTime.Location = New System.Drawing.Point(155, 96)
        Me.numericEnterTime.Name = "numericEnterTime"
        Me.numericEnterTime.Size = New System.Drawing.Size(52, 20)
        Me.numericEnterTime.TabIndex = 23
        Me.numericEnterTime.Value = New Decimal(New Integer() {
        5,
        0,
        0,
        65536})
        '
        ' label9
        '
        Me.label9.AutoSize = True
        Me.label9.Location = New System.Drawing.Point(3, 99)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(137, 13)
        Me.label9.TabIndex = 22
        Me.label9.Text = "Default Entance / Exit time:"
        '
        ' label8
        '
        Me.label8.AutoSize = True
        Me.label8.Location = New System.Drawing.Point(213, 427)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(47, 13)
        Me.label8.TabIndex = 21
        Me.label8.Text = "seconds"
        '
        ' numericShowTime
        '
        Me.numericShowTime.DecimalPlaces = 1
        Me.numericShowTime.Location = New System.Drawing.Point(155, 424)
        Me.numericShowTime.Name = "numericShowTime"
        Me.numericShowTime.Size = New System.Drawing.Size(52, 20)
        Me.numericShowTime.TabIndex = 20
        Me.numericShowTime.Value = New Decimal(New Integer() {
        10,
        0,
        0,
        0})
        '
        ' label7
        '
        Me.label7.AutoSize = True
        Me.label7.Location = New System.Drawing.Point(131, 427)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(19, 13)
        Me.label7.TabIndex = 19
        Me.label7.Text = "for"
        '
        ' buttonCGShowBanner
        '
        Me.buttonCGShowBanner.Enabled = False
        Me.buttonCGShowBanner.Location = New System.Drawing.Point(52, 422)
        Me.buttonCGShowBanner.Name = "buttonCGShowBanner"
        Me.buttonCGShowBanner.Size = New System.Drawing.Size(75, 23)
        Me.buttonCGShowBanner.TabIndex = 18
        Me.buttonCGShowBanner.Text = "Show"
        Me.buttonCGShowBanner.UseVisualStyleBackColor = True
        '
        ' textBoxBannerContent
        '
        Me.textBoxBannerContent.AcceptsReturn = True
        Me.textBoxBannerContent.Location = New System.Drawing.Point(52, 377)
        Me.textBoxBannerContent.Multiline = True
        Me.textBoxBannerContent.Name = "textBoxBannerContent"
        Me.textBoxBannerContent.Size = New System.Drawing.Size(208, 39)
        Me.textBoxBannerContent.TabIndex = 17
        Me.textBoxBannerContent.Text = "Put new content here..." & vbCrLf & "... and here ..."
        '
        ' label6
        '
        Me.label6.AutoSize = True
        Me.label6.Location = New System.Drawing.Point(3, 380)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(47, 13)
        Me.label6.TabIndex = 16
        Me.label6.Text = "Content:"
        '
        ' textBoxBannerTitle
        '
        Me.textBoxBannerTitle.Location = New System.Drawing.Point(52, 351)
        Me.textBoxBannerTitle.Name = "textBoxBannerTitle"
        Me.textBoxBannerTitle.Size = New System.Drawing.Size(208, 20)
        Me.textBoxBannerTitle.TabIndex = 15
        Me.textBoxBannerTitle.Text = "Put new title here..."
        '
        ' label5
        '
        Me.label5.AutoSize = True
        Me.label5.Location = New System.Drawing.Point(3, 354)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(30, 13)
        Me.label5.TabIndex = 14
        Me.label5.Text = "Title:"
        '
        ' label4
        '
        Me.label4.AutoSize = True
        Me.label4.Location = New System.Drawing.Point(3, 331)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(74, 13)
        Me.label4.TabIndex = 13
        Me.label4.Text = "Name banner:"
        '
        ' buttonCGBrowseNews
        '
        Me.buttonCGBrowseNews.Location = New System.Drawing.Point(52, 298)
        Me.buttonCGBrowseNews.Name = "buttonCGBrowseNews"
        Me.buttonCGBrowseNews.Size = New System.Drawing.Size(196, 23)
        Me.buttonCGBrowseNews.TabIndex = 12
        Me.buttonCGBrowseNews.Text = "Browse for other source for news"
        Me.buttonCGBrowseNews.UseVisualStyleBackColor = True
        '
        ' checkBoxCGNews
        '
        Me.checkBoxCGNews.AutoSize = True
        Me.checkBoxCGNews.Enabled = False
        Me.checkBoxCGNews.Location = New System.Drawing.Point(6, 278)
        Me.checkBoxCGNews.Name = "checkBoxCGNews"
        Me.checkBoxCGNews.Size = New System.Drawing.Size(146, 17)
        Me.checkBoxCGNews.TabIndex = 11
        Me.checkBoxCGNews.Text = "Show news line &&  clocks"
        Me.checkBoxCGNews.UseVisualStyleBackColor = True
        '
        ' buttonCGBrowseStocks
        '
        Me.buttonCGBrowseStocks.Location = New System.Drawing.Point(52, 246)
        Me.buttonCGBrowseStocks.Name = "buttonCGBrowseStocks"
        Me.buttonCGBrowseStocks.Size = New System.Drawing.Size(196, 23)
        Me.buttonCGBrowseStocks.TabIndex = 10
        Me.buttonCGBrowseStocks.Text = "Browse for other source for stocks"
        Me.buttonCGBrowseStocks.UseVisualStyleBackColor = True
        '
        ' buttonCGBrowseWeather
        '
        Me.buttonCGBrowseWeather.Location = New System.Drawing.Point(52, 217)
        Me.buttonCGBrowseWeather.Name = "buttonCGBrowseWeather"
        Me.buttonCGBrowseWeather.Size = New System.Drawing.Size(196, 23)
        Me.buttonCGBrowseWeather.TabIndex = 9
        Me.buttonCGBrowseWeather.Text = "Browse for other source for weather"
        Me.buttonCGBrowseWeather.UseVisualStyleBackColor = True
        '
        ' checkBoxCGStocks
        '
        Me.checkBoxCGStocks.AutoSize = True
        Me.checkBoxCGStocks.Enabled = False
        Me.checkBoxCGStocks.Location = New System.Drawing.Point(6, 197)
        Me.checkBoxCGStocks.Name = "checkBoxCGStocks"
        Me.checkBoxCGStocks.Size = New System.Drawing.Size(145, 17)
        Me.checkBoxCGStocks.TabIndex = 8
        Me.checkBoxCGStocks.Text = "Show Stocks &&  Weather"
        Me.checkBoxCGStocks.UseVisualStyleBackColor = True
        '
        ' buttonCGChangeTitle
        '
        Me.buttonCGChangeTitle.Location = New System.Drawing.Point(204, 165)
        Me.buttonCGChangeTitle.Name = "buttonCGChangeTitle"
        Me.buttonCGChangeTitle.Size = New System.Drawing.Size(56, 23)
        Me.buttonCGChangeTitle.TabIndex = 7
        Me.buttonCGChangeTitle.Text = "Change"
        Me.buttonCGChangeTitle.UseVisualStyleBackColor = True
        '
        ' textBoxTitle
        '
        Me.textBoxTitle.Location = New System.Drawing.Point(23, 167)
        Me.textBoxTitle.Name = "textBoxTitle"
        Me.textBoxTitle.Size = New System.Drawing.Size(175, 20)
        Me.textBoxTitle.TabIndex = 6
        Me.textBoxTitle.Text = "Put new title here..."
        '
        ' checkBoxCGTitle
        '
        Me.checkBoxCGTitle.AutoSize = True
        Me.checkBoxCGTitle.Enabled = False
        Me.checkBoxCGTitle.Location = New System.Drawing.Point(6, 147)
        Me.checkBoxCGTitle.Name = "checkBoxCGTitle"
        Me.checkBoxCGTitle.Size = New System.Drawing.Size(76, 17)
        Me.checkBoxCGTitle.TabIndex = 5
        Me.checkBoxCGTitle.Text = "Show Title"
        Me.checkBoxCGTitle.UseVisualStyleBackColor = True
        '
        ' checkBoxCGLogo
        '
        Me.checkBoxCGLogo.AutoSize = True
        Me.checkBoxCGLogo.Checked = True
        Me.checkBoxCGLogo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkBoxCGLogo.Enabled = False
        Me.checkBoxCGLogo.Location = New System.Drawing.Point(6, 124)
        Me.checkBoxCGLogo.Name = "checkBoxCGLogo"
        Me.checkBoxCGLogo.Size = New System.Drawing.Size(80, 17)
        Me.checkBoxCGLogo.TabIndex = 4
        Me.checkBoxCGLogo.Text = "Show Logo"
        Me.checkBoxCGLogo.UseVisualStyleBackColor = True
        '
        ' panel2
        '
        Me.panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.panel2.Controls.Add(Me.label1)
        Me.panel2.Controls.Add(Me.label3)
        Me.panel2.Location = New System.Drawing.Point(0, 0)
        Me.panel2.Name = "panel2"
        Me.panel2.Size = New System.Drawing.Size(265, 42)
        Me.panel2.TabIndex = 3
        '
        ' label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(3, 8)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(253, 26)
        Me.label1.TabIndex = 4
        Me.label1.Text = "Template based CG controlling:" & vbCrLf & "- use predefined CG Composition for control overl" & _
            "ays"
        '
        ' label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(7, 8)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(253, 26)
        Me.label3.TabIndex = 3
        Me.label3.Text = "Template based CG controlling:" & vbCrLf & "- use predefined CG Composition for control overl" & _
            "ays"
        '
        ' comboBoxCGDemoFile
        '
        Me.comboBoxCGDemoFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxCGDemoFile.FormattingEnabled = True
        Me.comboBoxCGDemoFile.Location = New System.Drawing.Point(79, 46)
        Me.comboBoxCGDemoFile.Name = "comboBoxCGDemoFile"
        Me.comboBoxCGDemoFile.Size = New System.Drawing.Size(119, 21)
        Me.comboBoxCGDemoFile.TabIndex = 1
        '
        ' label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(3, 50)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(73, 13)
        Me.label2.TabIndex = 0
        Me.label2.Text = "Template File:"
        '
        ' timerList
        '
        Me.timerList.Enabled = True
        Me.timerList.Interval = 1000
        '
        ' labelInfo
        '
        Me.labelInfo.Location = New System.Drawing.Point(51, 57)
        Me.labelInfo.Name = "labelInfo"
        Me.labelInfo.Size = New System.Drawing.Size(190, 45)
        Me.labelInfo.TabIndex = 41
        Me.labelInfo.Text = "MG Playout Demo"
        Me.labelInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        ' checkBoxBADemo
        '
        Me.checkBoxBADemo.AutoSize = True
        Me.checkBoxBADemo.Location = New System.Drawing.Point(6, 158)
        Me.checkBoxBADemo.Name = "checkBoxBADemo"
        Me.checkBoxBADemo.Size = New System.Drawing.Size(161, 17)
        Me.checkBoxBADemo.TabIndex = 139
        Me.checkBoxBADemo.Text = "Enable BA2011 Demo Mode"
        Me.checkBoxBADemo.UseVisualStyleBackColor = True
        '
        ' FormMain
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1005, 753)
        Me.Controls.Add(Me.panelList)
        Me.Controls.Add(Me.checkBoxBADemo)
        Me.Controls.Add(Me.panel3)
        Me.Controls.Add(Me.buttonCGConfig)
        Me.Controls.Add(Me.buttonCGShowPP)
        Me.Controls.Add(Me.checkBoxCGDemo)
        Me.Controls.Add(Me.panelTemplate)
        Me.Controls.Add(Me.panelOutput)
        Me.Controls.Add(Me.panelStreaming)
        Me.Controls.Add(Me.comboBoxAud)
        Me.Controls.Add(Me.buttonCaptureFrame)
        Me.Controls.Add(Me.checkBoxDoubleBuffering)
        Me.Controls.Add(Me.buttonSecondPreview)
        Me.Controls.Add(Me.checkPreview)
        Me.Controls.Add(Me.labelAudQ)
        Me.Controls.Add(Me.labelVidQ)
        Me.Controls.Add(Me.comboBoxPreviewType)
        Me.Controls.Add(Me.label32)
        Me.Controls.Add(Me.labelFile)
        Me.Controls.Add(Me.panel1)
        Me.Controls.Add(Me.comboBoxBack)
        Me.Controls.Add(Me.label19)
        Me.Controls.Add(Me.buttonConvert)
        Me.Controls.Add(Me.checkKeepAspect)
        Me.Controls.Add(Me.panelAudio)
        Me.Controls.Add(Me.buttonFullScreen)
        Me.Controls.Add(Me.labelInfo)
        Me.Controls.Add(Me.comboRes)
        Me.Controls.Add(Me.label11)
        Me.Controls.Add(Me.buttonCG)
        Me.Controls.Add(Me.checkLoop)
        Me.Controls.Add(Me.pictureLogo)
        Me.Controls.Add(Me.labelPosAll)
        Me.Controls.Add(Me.trackAll)
        Me.Controls.Add(Me.labelPosCur)
        Me.Controls.Add(Me.trackCurrent)
        Me.Controls.Add(Me.btStop)
        Me.Controls.Add(Me.btPause)
        Me.Controls.Add(Me.btPlay)
        Me.Controls.Add(Me.panelPreview)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FormMain"
        Me.Text = "Broadcast Automation Platform - MG Playout Demo"
        CType(Me.trackAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackCurrent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelPreview.ResumeLayout(False)
        CType(Me.pictureBoxPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelAudio.ResumeLayout(False)
        Me.panelAudio.PerformLayout()
        CType(Me.trackBarAudio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelList.ResumeLayout(False)
        Me.panelList.PerformLayout()
        Me.panelControls.ResumeLayout(False)
        Me.panelControls.PerformLayout()
        CType(Me.numericPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numericBitrate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictureLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel1.ResumeLayout(False)
        Me.panel1.PerformLayout()
        CType(Me.trackBarRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackBarLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.contextMenuFile.ResumeLayout(False)
        Me.panelStreaming.ResumeLayout(False)
        Me.panelStreaming.PerformLayout()
        Me.panelOutput.ResumeLayout(False)
        Me.panelOutput.PerformLayout()
        Me.panel3.ResumeLayout(False)
        Me.panel3.PerformLayout()
        Me.panelTemplate.ResumeLayout(False)
        Me.panelTemplate.PerformLayout()
        CType(Me.numericEnterTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numericShowTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel2.ResumeLayout(False)
        Me.panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
