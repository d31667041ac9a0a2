<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTrimmer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer = Nothing

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.panelPreview = New System.Windows.Forms.Panel()
        Me.buttonPlayPause = New System.Windows.Forms.Button()
        Me.trackPos = New System.Windows.Forms.TrackBar()
        Me.buttonMarkIn = New System.Windows.Forms.Button()
        Me.textBoxIn = New System.Windows.Forms.TextBox()
        Me.buttonGoIn = New System.Windows.Forms.Button()
        Me.label16 = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.buttonGoOut = New System.Windows.Forms.Button()
        Me.textBoxOut = New System.Windows.Forms.TextBox()
        Me.buttonMarkOut = New System.Windows.Forms.Button()
        Me.label2 = New System.Windows.Forms.Label()
        Me.buttonGoPos = New System.Windows.Forms.Button()
        Me.textBoxPos = New System.Windows.Forms.TextBox()
        Me.labelMarks = New System.Windows.Forms.Label()
        Me.panelSeek = New System.Windows.Forms.Panel()
        Me.checkBoxLoop = New System.Windows.Forms.CheckBox()
        Me.timerPos = New System.Windows.Forms.Timer(Me.components)
        Me.label3 = New System.Windows.Forms.Label()
        Me.buttonPlayInOut = New System.Windows.Forms.Button()
        Me.textBoxDuration = New System.Windows.Forms.TextBox()
        Me.panelAudio = New System.Windows.Forms.Panel()
        Me.label4 = New System.Windows.Forms.Label()
        Me.labelLevelRight = New System.Windows.Forms.Label()
        Me.trackBarRight = New System.Windows.Forms.TrackBar()
        Me.label22 = New System.Windows.Forms.Label()
        Me.labelLevelLeft = New System.Windows.Forms.Label()
        Me.trackBarLeft = New System.Windows.Forms.TrackBar()
        Me.label23 = New System.Windows.Forms.Label()
        Me.panelBC = New System.Windows.Forms.Panel()
        Me.checkBoxBC = New System.Windows.Forms.CheckBox()
        Me.buttonResetBC = New System.Windows.Forms.Button()
        Me.trackBarContrast = New System.Windows.Forms.TrackBar()
        Me.label8 = New System.Windows.Forms.Label()
        Me.label5 = New System.Windows.Forms.Label()
        Me.trackBarBright = New System.Windows.Forms.TrackBar()
        Me.trackBarGain = New System.Windows.Forms.TrackBar()
        Me.label6 = New System.Windows.Forms.Label()
        Me.panelColors = New System.Windows.Forms.Panel()
        Me.checkBoxColor = New System.Windows.Forms.CheckBox()
        Me.label13 = New System.Windows.Forms.Label()
        Me.trackBarVLevel = New System.Windows.Forms.TrackBar()
        Me.trackBarULevel = New System.Windows.Forms.TrackBar()
        Me.label14 = New System.Windows.Forms.Label()
        Me.buttonResetColors = New System.Windows.Forms.Button()
        Me.trackBarYLevel = New System.Windows.Forms.TrackBar()
        Me.label9 = New System.Windows.Forms.Label()
        Me.label10 = New System.Windows.Forms.Label()
        Me.trackBarYGain = New System.Windows.Forms.TrackBar()
        Me.trackBarUVGain = New System.Windows.Forms.TrackBar()
        Me.label12 = New System.Windows.Forms.Label()
        Me.buttonApply = New System.Windows.Forms.Button()
        Me.buttonCancel = New System.Windows.Forms.Button()
        Me.timerVU = New System.Windows.Forms.Timer(Me.components)
        Me.panel1 = New System.Windows.Forms.Panel()
        Me.labelAR = New System.Windows.Forms.Label()
        Me.labelInterlace = New System.Windows.Forms.Label()
        Me.comboBoxMaintainAR = New System.Windows.Forms.ComboBox()
        Me.comboBoxAR = New System.Windows.Forms.ComboBox()
        Me.comboBoxInterlace = New System.Windows.Forms.ComboBox()
        Me.label15 = New System.Windows.Forms.Label()
        Me.label11 = New System.Windows.Forms.Label()
        Me.label7 = New System.Windows.Forms.Label()
        Me.panel2 = New System.Windows.Forms.Panel()
        Me.numericBL = New System.Windows.Forms.NumericUpDown()
        Me.label21 = New System.Windows.Forms.Label()
        Me.numericBT = New System.Windows.Forms.NumericUpDown()
        Me.label24 = New System.Windows.Forms.Label()
        Me.numericBR = New System.Windows.Forms.NumericUpDown()
        Me.label25 = New System.Windows.Forms.Label()
        Me.numericBB = New System.Windows.Forms.NumericUpDown()
        Me.label26 = New System.Windows.Forms.Label()
        Me.checkBoxBorders = New System.Windows.Forms.CheckBox()
        Me.numericL = New System.Windows.Forms.NumericUpDown()
        Me.label17 = New System.Windows.Forms.Label()
        Me.numericT = New System.Windows.Forms.NumericUpDown()
        Me.label18 = New System.Windows.Forms.Label()
        Me.numericR = New System.Windows.Forms.NumericUpDown()
        Me.label19 = New System.Windows.Forms.Label()
        Me.numericB = New System.Windows.Forms.NumericUpDown()
        Me.label20 = New System.Windows.Forms.Label()
        Me.checkBoxCrop = New System.Windows.Forms.CheckBox()
        CType(Me.trackPos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelSeek.SuspendLayout()
        Me.panelAudio.SuspendLayout()
        CType(Me.trackBarRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackBarLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelBC.SuspendLayout()
        CType(Me.trackBarContrast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackBarBright, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackBarGain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelColors.SuspendLayout()
        CType(Me.trackBarVLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackBarULevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackBarYLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackBarYGain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trackBarUVGain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel1.SuspendLayout()
        Me.panel2.SuspendLayout()
        CType(Me.numericBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numericBT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numericBR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numericBB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numericL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numericT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numericR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numericB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panelPreview
        '
        Me.panelPreview.BackColor = System.Drawing.Color.DodgerBlue
        Me.panelPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelPreview.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.panelPreview.Location = New System.Drawing.Point(4, 4)
        Me.panelPreview.Name = "panelPreview"
        Me.panelPreview.Size = New System.Drawing.Size(720, 540)
        Me.panelPreview.TabIndex = 111
        '
        'buttonPlayPause
        '
        Me.buttonPlayPause.Location = New System.Drawing.Point(640, 5)
        Me.buttonPlayPause.Name = "buttonPlayPause"
        Me.buttonPlayPause.Size = New System.Drawing.Size(75, 23)
        Me.buttonPlayPause.TabIndex = 112
        Me.buttonPlayPause.Text = "Play"
        Me.buttonPlayPause.UseVisualStyleBackColor = True
        '
        'trackPos
        '
        Me.trackPos.AutoSize = False
        Me.trackPos.LargeChange = 1
        Me.trackPos.Location = New System.Drawing.Point(-7, 5)
        Me.trackPos.Maximum = 1000
        Me.trackPos.Name = "trackPos"
        Me.trackPos.Size = New System.Drawing.Size(648, 22)
        Me.trackPos.TabIndex = 113
        Me.trackPos.TickFrequency = 10
        Me.trackPos.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'buttonMarkIn
        '
        Me.buttonMarkIn.Location = New System.Drawing.Point(113, 551)
        Me.buttonMarkIn.Name = "buttonMarkIn"
        Me.buttonMarkIn.Size = New System.Drawing.Size(48, 22)
        Me.buttonMarkIn.TabIndex = 114
        Me.buttonMarkIn.Text = "Mark"
        Me.buttonMarkIn.UseVisualStyleBackColor = True
        '
        'textBoxIn
        '
        Me.textBoxIn.Location = New System.Drawing.Point(27, 552)
        Me.textBoxIn.Name = "textBoxIn"
        Me.textBoxIn.Size = New System.Drawing.Size(64, 20)
        Me.textBoxIn.TabIndex = 115
        Me.textBoxIn.Text = "00:00:00:00"
        Me.textBoxIn.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'buttonGoIn
        '
        Me.buttonGoIn.Location = New System.Drawing.Point(90, 551)
        Me.buttonGoIn.Name = "buttonGoIn"
        Me.buttonGoIn.Size = New System.Drawing.Size(20, 22)
        Me.buttonGoIn.TabIndex = 117
        Me.buttonGoIn.Text = "<"
        Me.buttonGoIn.UseVisualStyleBackColor = True
        '
        'label16
        '
        Me.label16.AutoSize = True
        Me.label16.Location = New System.Drawing.Point(4, 556)
        Me.label16.Name = "label16"
        Me.label16.Size = New System.Drawing.Size(21, 13)
        Me.label16.TabIndex = 118
        Me.label16.Text = "IN:"
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(166, 556)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(33, 13)
        Me.label1.TabIndex = 122
        Me.label1.Text = "OUT:"
        '
        'buttonGoOut
        '
        Me.buttonGoOut.Location = New System.Drawing.Point(264, 551)
        Me.buttonGoOut.Name = "buttonGoOut"
        Me.buttonGoOut.Size = New System.Drawing.Size(20, 22)
        Me.buttonGoOut.TabIndex = 121
        Me.buttonGoOut.Text = "<"
        Me.buttonGoOut.UseVisualStyleBackColor = True
        '
        'textBoxOut
        '
        Me.textBoxOut.Location = New System.Drawing.Point(201, 552)
        Me.textBoxOut.Name = "textBoxOut"
        Me.textBoxOut.Size = New System.Drawing.Size(64, 20)
        Me.textBoxOut.TabIndex = 120
        Me.textBoxOut.Text = "00:00:00:00"
        Me.textBoxOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'buttonMarkOut
        '
        Me.buttonMarkOut.Location = New System.Drawing.Point(288, 551)
        Me.buttonMarkOut.Name = "buttonMarkOut"
        Me.buttonMarkOut.Size = New System.Drawing.Size(48, 22)
        Me.buttonMarkOut.TabIndex = 119
        Me.buttonMarkOut.Text = "Mark"
        Me.buttonMarkOut.UseVisualStyleBackColor = True
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(606, 555)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(32, 13)
        Me.label2.TabIndex = 125
        Me.label2.Text = "POS:"
        '
        'buttonGoPos
        '
        Me.buttonGoPos.Location = New System.Drawing.Point(704, 550)
        Me.buttonGoPos.Name = "buttonGoPos"
        Me.buttonGoPos.Size = New System.Drawing.Size(20, 22)
        Me.buttonGoPos.TabIndex = 124
        Me.buttonGoPos.Text = "<"
        Me.buttonGoPos.UseVisualStyleBackColor = True
        '
        'textBoxPos
        '
        Me.textBoxPos.Location = New System.Drawing.Point(641, 551)
        Me.textBoxPos.Name = "textBoxPos"
        Me.textBoxPos.Size = New System.Drawing.Size(64, 20)
        Me.textBoxPos.TabIndex = 123
        Me.textBoxPos.Text = "00:00:00:00"
        Me.textBoxPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'labelMarks
        '
        Me.labelMarks.BackColor = System.Drawing.Color.Lime
        Me.labelMarks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelMarks.Location = New System.Drawing.Point(5, 9)
        Me.labelMarks.Name = "labelMarks"
        Me.labelMarks.Size = New System.Drawing.Size(629, 6)
        Me.labelMarks.TabIndex = 126
        '
        'panelSeek
        '
        Me.panelSeek.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Short), Integer), CType(CType(232, Short), Integer), CType(CType(254, Short), Integer))
        Me.panelSeek.Controls.Add(Me.buttonPlayPause)
        Me.panelSeek.Controls.Add(Me.labelMarks)
        Me.panelSeek.Controls.Add(Me.trackPos)
        Me.panelSeek.Location = New System.Drawing.Point(4, 579)
        Me.panelSeek.Name = "panelSeek"
        Me.panelSeek.Size = New System.Drawing.Size(720, 32)
        Me.panelSeek.TabIndex = 127
        '
        'checkBoxLoop
        '
        Me.checkBoxLoop.AutoSize = True
        Me.checkBoxLoop.Location = New System.Drawing.Point(482, 554)
        Me.checkBoxLoop.Name = "checkBoxLoop"
        Me.checkBoxLoop.Size = New System.Drawing.Size(50, 17)
        Me.checkBoxLoop.TabIndex = 128
        Me.checkBoxLoop.Text = "Loop"
        Me.checkBoxLoop.UseVisualStyleBackColor = True
        '
        'timerPos
        '
        Me.timerPos.Interval = 30
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(343, 555)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(34, 13)
        Me.label3.TabIndex = 131
        Me.label3.Text = "DUR:"
        '
        'buttonPlayInOut
        '
        Me.buttonPlayInOut.Location = New System.Drawing.Point(441, 550)
        Me.buttonPlayInOut.Name = "buttonPlayInOut"
        Me.buttonPlayInOut.Size = New System.Drawing.Size(35, 22)
        Me.buttonPlayInOut.TabIndex = 130
        Me.buttonPlayInOut.Text = "[ > ]"
        Me.buttonPlayInOut.UseVisualStyleBackColor = True
        '
        'textBoxDuration
        '
        Me.textBoxDuration.Location = New System.Drawing.Point(378, 551)
        Me.textBoxDuration.Name = "textBoxDuration"
        Me.textBoxDuration.Size = New System.Drawing.Size(64, 20)
        Me.textBoxDuration.TabIndex = 129
        Me.textBoxDuration.Text = "00:00:00:00"
        Me.textBoxDuration.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'panelAudio
        '
        Me.panelAudio.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Short), Integer), CType(CType(232, Short), Integer), CType(CType(254, Short), Integer))
        Me.panelAudio.Controls.Add(Me.label4)
        Me.panelAudio.Controls.Add(Me.labelLevelRight)
        Me.panelAudio.Controls.Add(Me.trackBarRight)
        Me.panelAudio.Controls.Add(Me.label22)
        Me.panelAudio.Controls.Add(Me.labelLevelLeft)
        Me.panelAudio.Controls.Add(Me.trackBarLeft)
        Me.panelAudio.Controls.Add(Me.label23)
        Me.panelAudio.Location = New System.Drawing.Point(728, 135)
        Me.panelAudio.Name = "panelAudio"
        Me.panelAudio.Size = New System.Drawing.Size(248, 74)
        Me.panelAudio.TabIndex = 132
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Location = New System.Drawing.Point(6, 5)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(63, 13)
        Me.label4.TabIndex = 102
        Me.label4.Text = "Audio Level"
        '
        'labelLevelRight
        '
        Me.labelLevelRight.BackColor = System.Drawing.Color.Lime
        Me.labelLevelRight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelLevelRight.Location = New System.Drawing.Point(38, 47)
        Me.labelLevelRight.Name = "labelLevelRight"
        Me.labelLevelRight.Size = New System.Drawing.Size(200, 6)
        Me.labelLevelRight.TabIndex = 101
        '
        'trackBarRight
        '
        Me.trackBarRight.AutoSize = False
        Me.trackBarRight.Location = New System.Drawing.Point(34, 44)
        Me.trackBarRight.Maximum = 30
        Me.trackBarRight.Minimum = -60
        Me.trackBarRight.Name = "trackBarRight"
        Me.trackBarRight.Size = New System.Drawing.Size(211, 18)
        Me.trackBarRight.TabIndex = 100
        Me.trackBarRight.TickFrequency = 10
        Me.trackBarRight.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'label22
        '
        Me.label22.AutoSize = True
        Me.label22.Location = New System.Drawing.Point(3, 47)
        Me.label22.Name = "label22"
        Me.label22.Size = New System.Drawing.Size(35, 13)
        Me.label22.TabIndex = 99
        Me.label22.Text = "Right:"
        '
        'labelLevelLeft
        '
        Me.labelLevelLeft.BackColor = System.Drawing.Color.Lime
        Me.labelLevelLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelLevelLeft.Location = New System.Drawing.Point(38, 25)
        Me.labelLevelLeft.Name = "labelLevelLeft"
        Me.labelLevelLeft.Size = New System.Drawing.Size(200, 6)
        Me.labelLevelLeft.TabIndex = 57
        '
        'trackBarLeft
        '
        Me.trackBarLeft.AutoSize = False
        Me.trackBarLeft.Location = New System.Drawing.Point(34, 22)
        Me.trackBarLeft.Maximum = 30
        Me.trackBarLeft.Minimum = -60
        Me.trackBarLeft.Name = "trackBarLeft"
        Me.trackBarLeft.Size = New System.Drawing.Size(212, 18)
        Me.trackBarLeft.TabIndex = 98
        Me.trackBarLeft.TickFrequency = 10
        Me.trackBarLeft.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'label23
        '
        Me.label23.AutoSize = True
        Me.label23.Location = New System.Drawing.Point(10, 25)
        Me.label23.Name = "label23"
        Me.label23.Size = New System.Drawing.Size(28, 13)
        Me.label23.TabIndex = 97
        Me.label23.Text = "Left:"
        '
        'panelBC
        '
        Me.panelBC.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Short), Integer), CType(CType(232, Short), Integer), CType(CType(254, Short), Integer))
        Me.panelBC.Controls.Add(Me.checkBoxBC)
        Me.panelBC.Controls.Add(Me.buttonResetBC)
        Me.panelBC.Controls.Add(Me.trackBarContrast)
        Me.panelBC.Controls.Add(Me.label8)
        Me.panelBC.Controls.Add(Me.label5)
        Me.panelBC.Controls.Add(Me.trackBarBright)
        Me.panelBC.Controls.Add(Me.trackBarGain)
        Me.panelBC.Controls.Add(Me.label6)
        Me.panelBC.Location = New System.Drawing.Point(728, 312)
        Me.panelBC.Name = "panelBC"
        Me.panelBC.Size = New System.Drawing.Size(248, 107)
        Me.panelBC.TabIndex = 133
        '
        'checkBoxBC
        '
        Me.checkBoxBC.AutoSize = True
        Me.checkBoxBC.Location = New System.Drawing.Point(6, 5)
        Me.checkBoxBC.Name = "checkBoxBC"
        Me.checkBoxBC.Size = New System.Drawing.Size(123, 17)
        Me.checkBoxBC.TabIndex = 110
        Me.checkBoxBC.Text = "Brghtness / Contrast"
        Me.checkBoxBC.UseVisualStyleBackColor = True
        '
        'buttonResetBC
        '
        Me.buttonResetBC.Location = New System.Drawing.Point(163, 5)
        Me.buttonResetBC.Name = "buttonResetBC"
        Me.buttonResetBC.Size = New System.Drawing.Size(75, 23)
        Me.buttonResetBC.TabIndex = 109
        Me.buttonResetBC.Text = "Reset All"
        Me.buttonResetBC.UseVisualStyleBackColor = True
        '
        'trackBarContrast
        '
        Me.trackBarContrast.AutoSize = False
        Me.trackBarContrast.Location = New System.Drawing.Point(59, 77)
        Me.trackBarContrast.Maximum = 100
        Me.trackBarContrast.Minimum = -100
        Me.trackBarContrast.Name = "trackBarContrast"
        Me.trackBarContrast.Size = New System.Drawing.Size(186, 18)
        Me.trackBarContrast.TabIndex = 108
        Me.trackBarContrast.TickFrequency = 10
        Me.trackBarContrast.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'label8
        '
        Me.label8.Location = New System.Drawing.Point(3, 83)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(59, 13)
        Me.label8.TabIndex = 107
        Me.label8.Text = "Contrast:"
        Me.label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'label5
        '
        Me.label5.Location = New System.Drawing.Point(3, 62)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(59, 13)
        Me.label5.TabIndex = 106
        Me.label5.Text = "Brightness:"
        Me.label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'trackBarBright
        '
        Me.trackBarBright.AutoSize = False
        Me.trackBarBright.Location = New System.Drawing.Point(59, 55)
        Me.trackBarBright.Maximum = 100
        Me.trackBarBright.Minimum = -100
        Me.trackBarBright.Name = "trackBarBright"
        Me.trackBarBright.Size = New System.Drawing.Size(186, 18)
        Me.trackBarBright.TabIndex = 104
        Me.trackBarBright.TickFrequency = 10
        Me.trackBarBright.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'trackBarGain
        '
        Me.trackBarGain.AutoSize = False
        Me.trackBarGain.Location = New System.Drawing.Point(59, 33)
        Me.trackBarGain.Maximum = 200
        Me.trackBarGain.Name = "trackBarGain"
        Me.trackBarGain.Size = New System.Drawing.Size(186, 18)
        Me.trackBarGain.TabIndex = 102
        Me.trackBarGain.TickFrequency = 10
        Me.trackBarGain.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.trackBarGain.Value = 100
        '
        'label6
        '
        Me.label6.Location = New System.Drawing.Point(3, 41)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(59, 13)
        Me.label6.TabIndex = 101
        Me.label6.Text = "Gain:"
        Me.label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'panelColors
        '
        Me.panelColors.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Short), Integer), CType(CType(232, Short), Integer), CType(CType(254, Short), Integer))
        Me.panelColors.Controls.Add(Me.checkBoxColor)
        Me.panelColors.Controls.Add(Me.label13)
        Me.panelColors.Controls.Add(Me.trackBarVLevel)
        Me.panelColors.Controls.Add(Me.trackBarULevel)
        Me.panelColors.Controls.Add(Me.label14)
        Me.panelColors.Controls.Add(Me.buttonResetColors)
        Me.panelColors.Controls.Add(Me.trackBarYLevel)
        Me.panelColors.Controls.Add(Me.label9)
        Me.panelColors.Controls.Add(Me.label10)
        Me.panelColors.Controls.Add(Me.trackBarYGain)
        Me.panelColors.Controls.Add(Me.trackBarUVGain)
        Me.panelColors.Controls.Add(Me.label12)
        Me.panelColors.Location = New System.Drawing.Point(728, 423)
        Me.panelColors.Name = "panelColors"
        Me.panelColors.Size = New System.Drawing.Size(248, 154)
        Me.panelColors.TabIndex = 134
        '
        'checkBoxColor
        '
        Me.checkBoxColor.AutoSize = True
        Me.checkBoxColor.Location = New System.Drawing.Point(6, 5)
        Me.checkBoxColor.Name = "checkBoxColor"
        Me.checkBoxColor.Size = New System.Drawing.Size(101, 17)
        Me.checkBoxColor.TabIndex = 115
        Me.checkBoxColor.Text = "Color Correction"
        Me.checkBoxColor.UseVisualStyleBackColor = True
        '
        'label13
        '
        Me.label13.Location = New System.Drawing.Point(3, 130)
        Me.label13.Name = "label13"
        Me.label13.Size = New System.Drawing.Size(59, 13)
        Me.label13.TabIndex = 114
        Me.label13.Text = "V Level:"
        Me.label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'trackBarVLevel
        '
        Me.trackBarVLevel.AutoSize = False
        Me.trackBarVLevel.Location = New System.Drawing.Point(59, 124)
        Me.trackBarVLevel.Maximum = 100
        Me.trackBarVLevel.Minimum = -100
        Me.trackBarVLevel.Name = "trackBarVLevel"
        Me.trackBarVLevel.Size = New System.Drawing.Size(186, 18)
        Me.trackBarVLevel.TabIndex = 113
        Me.trackBarVLevel.TickFrequency = 10
        Me.trackBarVLevel.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'trackBarULevel
        '
        Me.trackBarULevel.AutoSize = False
        Me.trackBarULevel.Location = New System.Drawing.Point(59, 101)
        Me.trackBarULevel.Maximum = 100
        Me.trackBarULevel.Minimum = -100
        Me.trackBarULevel.Name = "trackBarULevel"
        Me.trackBarULevel.Size = New System.Drawing.Size(186, 18)
        Me.trackBarULevel.TabIndex = 112
        Me.trackBarULevel.TickFrequency = 10
        Me.trackBarULevel.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'label14
        '
        Me.label14.Location = New System.Drawing.Point(3, 107)
        Me.label14.Name = "label14"
        Me.label14.Size = New System.Drawing.Size(59, 13)
        Me.label14.TabIndex = 111
        Me.label14.Text = "U Level:"
        Me.label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'buttonResetColors
        '
        Me.buttonResetColors.Location = New System.Drawing.Point(163, 5)
        Me.buttonResetColors.Name = "buttonResetColors"
        Me.buttonResetColors.Size = New System.Drawing.Size(75, 23)
        Me.buttonResetColors.TabIndex = 110
        Me.buttonResetColors.Text = "Reset All"
        Me.buttonResetColors.UseVisualStyleBackColor = True
        AddHandler Me.buttonResetColors.Click, AddressOf Me.buttonResetColors_Click
        '
        'trackBarYLevel
        '
        Me.trackBarYLevel.AutoSize = False
        Me.trackBarYLevel.Location = New System.Drawing.Point(59, 78)
        Me.trackBarYLevel.Maximum = 100
        Me.trackBarYLevel.Minimum = -100
        Me.trackBarYLevel.Name = "trackBarYLevel"
        Me.trackBarYLevel.Size = New System.Drawing.Size(186, 18)
        Me.trackBarYLevel.TabIndex = 108
        Me.trackBarYLevel.TickFrequency = 10
        Me.trackBarYLevel.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'label9
        '
        Me.label9.Location = New System.Drawing.Point(3, 84)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(59, 13)
        Me.label9.TabIndex = 107
        Me.label9.Text = "Y Level:"
        Me.label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'label10
        '
        Me.label10.Location = New System.Drawing.Point(3, 61)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(59, 13)
        Me.label10.TabIndex = 106
        Me.label10.Text = "Y Gain:"
        Me.label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'trackBarYGain
        '
        Me.trackBarYGain.AutoSize = False
        Me.trackBarYGain.Location = New System.Drawing.Point(59, 55)
        Me.trackBarYGain.Maximum = 200
        Me.trackBarYGain.Name = "trackBarYGain"
        Me.trackBarYGain.Size = New System.Drawing.Size(186, 18)
        Me.trackBarYGain.TabIndex = 104
        Me.trackBarYGain.TickFrequency = 10
        Me.trackBarYGain.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.trackBarYGain.Value = 100
        '
        'trackBarUVGain
        '
        Me.trackBarUVGain.AutoSize = False
        Me.trackBarUVGain.Location = New System.Drawing.Point(59, 32)
        Me.trackBarUVGain.Maximum = 200
        Me.trackBarUVGain.Name = "trackBarUVGain"
        Me.trackBarUVGain.Size = New System.Drawing.Size(186, 18)
        Me.trackBarUVGain.TabIndex = 102
        Me.trackBarUVGain.TickFrequency = 10
        Me.trackBarUVGain.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.trackBarUVGain.Value = 100
        '
        'label12
        '
        Me.label12.Location = New System.Drawing.Point(3, 40)
        Me.label12.Name = "label12"
        Me.label12.Size = New System.Drawing.Size(59, 13)
        Me.label12.TabIndex = 101
        Me.label12.Text = "UV Gain:"
        Me.label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'buttonApply
        '
        Me.buttonApply.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buttonApply.Location = New System.Drawing.Point(781, 584)
        Me.buttonApply.Name = "buttonApply"
        Me.buttonApply.Size = New System.Drawing.Size(75, 23)
        Me.buttonApply.TabIndex = 135
        Me.buttonApply.Text = "Apply"
        Me.buttonApply.UseVisualStyleBackColor = True
        '
        'buttonCancel
        '
        Me.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buttonCancel.Location = New System.Drawing.Point(862, 584)
        Me.buttonCancel.Name = "buttonCancel"
        Me.buttonCancel.Size = New System.Drawing.Size(75, 23)
        Me.buttonCancel.TabIndex = 136
        Me.buttonCancel.Text = "Cancel"
        Me.buttonCancel.UseVisualStyleBackColor = True
        '
        'panel1
        '
        Me.panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Short), Integer), CType(CType(232, Short), Integer), CType(CType(254, Short), Integer))
        Me.panel1.Controls.Add(Me.labelAR)
        Me.panel1.Controls.Add(Me.labelInterlace)
        Me.panel1.Controls.Add(Me.comboBoxMaintainAR)
        Me.panel1.Controls.Add(Me.comboBoxAR)
        Me.panel1.Controls.Add(Me.comboBoxInterlace)
        Me.panel1.Controls.Add(Me.label15)
        Me.panel1.Controls.Add(Me.label11)
        Me.panel1.Controls.Add(Me.label7)
        Me.panel1.Location = New System.Drawing.Point(728, 4)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(248, 127)
        Me.panel1.TabIndex = 137
        '
        'labelAR
        '
        Me.labelAR.Location = New System.Drawing.Point(83, 75)
        Me.labelAR.Name = "labelAR"
        Me.labelAR.Size = New System.Drawing.Size(156, 18)
        Me.labelAR.TabIndex = 7
        Me.labelAR.Text = "Original:"
        Me.labelAR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labelInterlace
        '
        Me.labelInterlace.Location = New System.Drawing.Point(83, 30)
        Me.labelInterlace.Name = "labelInterlace"
        Me.labelInterlace.Size = New System.Drawing.Size(156, 18)
        Me.labelInterlace.TabIndex = 6
        Me.labelInterlace.Text = "Original:"
        Me.labelInterlace.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'comboBoxMaintainAR
        '
        Me.comboBoxMaintainAR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxMaintainAR.FormattingEnabled = True
        Me.comboBoxMaintainAR.Location = New System.Drawing.Point(84, 99)
        Me.comboBoxMaintainAR.Name = "comboBoxMaintainAR"
        Me.comboBoxMaintainAR.Size = New System.Drawing.Size(156, 21)
        Me.comboBoxMaintainAR.TabIndex = 5
        '
        'comboBoxAR
        '
        Me.comboBoxAR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxAR.FormattingEnabled = True
        Me.comboBoxAR.Location = New System.Drawing.Point(83, 54)
        Me.comboBoxAR.Name = "comboBoxAR"
        Me.comboBoxAR.Size = New System.Drawing.Size(156, 21)
        Me.comboBoxAR.TabIndex = 4
        '
        'comboBoxInterlace
        '
        Me.comboBoxInterlace.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxInterlace.FormattingEnabled = True
        Me.comboBoxInterlace.Location = New System.Drawing.Point(83, 7)
        Me.comboBoxInterlace.Name = "comboBoxInterlace"
        Me.comboBoxInterlace.Size = New System.Drawing.Size(156, 21)
        Me.comboBoxInterlace.TabIndex = 3
        '
        'label15
        '
        Me.label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Short), Integer), CType(CType(212, Short), Integer), CType(CType(224, Short), Integer))
        Me.label15.Location = New System.Drawing.Point(6, 54)
        Me.label15.Name = "label15"
        Me.label15.Size = New System.Drawing.Size(71, 39)
        Me.label15.TabIndex = 2
        Me.label15.Text = "Aspect Ratio:"
        Me.label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'label11
        '
        Me.label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Short), Integer), CType(CType(212, Short), Integer), CType(CType(224, Short), Integer))
        Me.label11.Location = New System.Drawing.Point(6, 99)
        Me.label11.Name = "label11"
        Me.label11.Size = New System.Drawing.Size(71, 21)
        Me.label11.TabIndex = 1
        Me.label11.Text = "Maintian AR:"
        Me.label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'label7
        '
        Me.label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Short), Integer), CType(CType(212, Short), Integer), CType(CType(224, Short), Integer))
        Me.label7.Location = New System.Drawing.Point(6, 7)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(71, 41)
        Me.label7.TabIndex = 0
        Me.label7.Text = "Interlacing:"
        Me.label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'panel2
        '
        Me.panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Short), Integer), CType(CType(232, Short), Integer), CType(CType(254, Short), Integer))
        Me.panel2.Controls.Add(Me.numericBL)
        Me.panel2.Controls.Add(Me.label21)
        Me.panel2.Controls.Add(Me.numericBT)
        Me.panel2.Controls.Add(Me.label24)
        Me.panel2.Controls.Add(Me.numericBR)
        Me.panel2.Controls.Add(Me.label25)
        Me.panel2.Controls.Add(Me.numericBB)
        Me.panel2.Controls.Add(Me.label26)
        Me.panel2.Controls.Add(Me.checkBoxBorders)
        Me.panel2.Controls.Add(Me.numericL)
        Me.panel2.Controls.Add(Me.label17)
        Me.panel2.Controls.Add(Me.numericT)
        Me.panel2.Controls.Add(Me.label18)
        Me.panel2.Controls.Add(Me.numericR)
        Me.panel2.Controls.Add(Me.label19)
        Me.panel2.Controls.Add(Me.numericB)
        Me.panel2.Controls.Add(Me.label20)
        Me.panel2.Controls.Add(Me.checkBoxCrop)
        Me.panel2.Location = New System.Drawing.Point(728, 213)
        Me.panel2.Name = "panel2"
        Me.panel2.Size = New System.Drawing.Size(248, 95)
        Me.panel2.TabIndex = 138
        '
        'numericBL
        '
        Me.numericBL.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.numericBL.Location = New System.Drawing.Point(14, 67)
        Me.numericBL.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numericBL.Name = "numericBL"
        Me.numericBL.Size = New System.Drawing.Size(45, 20)
        Me.numericBL.TabIndex = 139
        '
        'label21
        '
        Me.label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Short), Integer), CType(CType(232, Short), Integer), CType(CType(254, Short), Integer))
        Me.label21.Location = New System.Drawing.Point(1, 67)
        Me.label21.Name = "label21"
        Me.label21.Size = New System.Drawing.Size(9, 20)
        Me.label21.TabIndex = 140
        Me.label21.Text = "L"
        Me.label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numericBT
        '
        Me.numericBT.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.numericBT.Location = New System.Drawing.Point(74, 67)
        Me.numericBT.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numericBT.Name = "numericBT"
        Me.numericBT.Size = New System.Drawing.Size(45, 20)
        Me.numericBT.TabIndex = 141
        '
        'label24
        '
        Me.label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Short), Integer), CType(CType(232, Short), Integer), CType(CType(254, Short), Integer))
        Me.label24.Location = New System.Drawing.Point(60, 67)
        Me.label24.Name = "label24"
        Me.label24.Size = New System.Drawing.Size(12, 20)
        Me.label24.TabIndex = 142
        Me.label24.Text = "T"
        Me.label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numericBR
        '
        Me.numericBR.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.numericBR.Location = New System.Drawing.Point(137, 67)
        Me.numericBR.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numericBR.Name = "numericBR"
        Me.numericBR.Size = New System.Drawing.Size(45, 20)
        Me.numericBR.TabIndex = 143
        '
        'label25
        '
        Me.label25.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Short), Integer), CType(CType(232, Short), Integer), CType(CType(254, Short), Integer))
        Me.label25.Location = New System.Drawing.Point(120, 67)
        Me.label25.Name = "label25"
        Me.label25.Size = New System.Drawing.Size(13, 20)
        Me.label25.TabIndex = 144
        Me.label25.Text = "R"
        Me.label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numericBB
        '
        Me.numericBB.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.numericBB.Location = New System.Drawing.Point(199, 67)
        Me.numericBB.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numericBB.Name = "numericBB"
        Me.numericBB.Size = New System.Drawing.Size(45, 20)
        Me.numericBB.TabIndex = 145
        '
        'label26
        '
        Me.label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Short), Integer), CType(CType(232, Short), Integer), CType(CType(254, Short), Integer))
        Me.label26.Location = New System.Drawing.Point(185, 67)
        Me.label26.Name = "label26"
        Me.label26.Size = New System.Drawing.Size(11, 20)
        Me.label26.TabIndex = 146
        Me.label26.Text = "B"
        Me.label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'checkBoxBorders
        '
        Me.checkBoxBorders.AutoSize = True
        Me.checkBoxBorders.Location = New System.Drawing.Point(6, 48)
        Me.checkBoxBorders.Name = "checkBoxBorders"
        Me.checkBoxBorders.Size = New System.Drawing.Size(62, 17)
        Me.checkBoxBorders.TabIndex = 138
        Me.checkBoxBorders.Text = "Borders"
        Me.checkBoxBorders.UseVisualStyleBackColor = True
        '
        'numericL
        '
        Me.numericL.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.numericL.Location = New System.Drawing.Point(14, 22)
        Me.numericL.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numericL.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147483648})
        Me.numericL.Name = "numericL"
        Me.numericL.Size = New System.Drawing.Size(45, 20)
        Me.numericL.TabIndex = 130
        '
        'label17
        '
        Me.label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Short), Integer), CType(CType(232, Short), Integer), CType(CType(254, Short), Integer))
        Me.label17.Location = New System.Drawing.Point(1, 22)
        Me.label17.Name = "label17"
        Me.label17.Size = New System.Drawing.Size(9, 20)
        Me.label17.TabIndex = 131
        Me.label17.Text = "L"
        Me.label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numericT
        '
        Me.numericT.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.numericT.Location = New System.Drawing.Point(74, 22)
        Me.numericT.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numericT.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147483648})
        Me.numericT.Name = "numericT"
        Me.numericT.Size = New System.Drawing.Size(45, 20)
        Me.numericT.TabIndex = 132
        '
        'label18
        '
        Me.label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Short), Integer), CType(CType(232, Short), Integer), CType(CType(254, Short), Integer))
        Me.label18.Location = New System.Drawing.Point(60, 22)
        Me.label18.Name = "label18"
        Me.label18.Size = New System.Drawing.Size(12, 20)
        Me.label18.TabIndex = 133
        Me.label18.Text = "T"
        Me.label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numericR
        '
        Me.numericR.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.numericR.Location = New System.Drawing.Point(137, 22)
        Me.numericR.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numericR.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147483648})
        Me.numericR.Name = "numericR"
        Me.numericR.Size = New System.Drawing.Size(45, 20)
        Me.numericR.TabIndex = 134
        '
        'label19
        '
        Me.label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Short), Integer), CType(CType(232, Short), Integer), CType(CType(254, Short), Integer))
        Me.label19.Location = New System.Drawing.Point(120, 22)
        Me.label19.Name = "label19"
        Me.label19.Size = New System.Drawing.Size(13, 20)
        Me.label19.TabIndex = 135
        Me.label19.Text = "R"
        Me.label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numericB
        '
        Me.numericB.Increment = New Decimal(New Integer() {2, 0, 0, 0})
        Me.numericB.Location = New System.Drawing.Point(199, 22)
        Me.numericB.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numericB.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147483648})
        Me.numericB.Name = "numericB"
        Me.numericB.Size = New System.Drawing.Size(45, 20)
        Me.numericB.TabIndex = 136
        '
        'label20
        '
        Me.label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Short), Integer), CType(CType(232, Short), Integer), CType(CType(254, Short), Integer))
        Me.label20.Location = New System.Drawing.Point(185, 22)
        Me.label20.Name = "label20"
        Me.label20.Size = New System.Drawing.Size(11, 20)
        Me.label20.TabIndex = 137
        Me.label20.Text = "B"
        Me.label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'checkBoxCrop
        '
        Me.checkBoxCrop.AutoSize = True
        Me.checkBoxCrop.Location = New System.Drawing.Point(6, 3)
        Me.checkBoxCrop.Name = "checkBoxCrop"
        Me.checkBoxCrop.Size = New System.Drawing.Size(104, 17)
        Me.checkBoxCrop.TabIndex = 0
        Me.checkBoxCrop.Text = "Enable Cropping"
        Me.checkBoxCrop.UseVisualStyleBackColor = True
        '
        'FormTrimmer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(981, 615)
        Me.Controls.Add(Me.panel2)
        Me.Controls.Add(Me.panel1)
        Me.Controls.Add(Me.buttonCancel)
        Me.Controls.Add(Me.buttonApply)
        Me.Controls.Add(Me.panelColors)
        Me.Controls.Add(Me.panelBC)
        Me.Controls.Add(Me.panelAudio)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.buttonPlayInOut)
        Me.Controls.Add(Me.textBoxDuration)
        Me.Controls.Add(Me.checkBoxLoop)
        Me.Controls.Add(Me.panelSeek)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.buttonGoPos)
        Me.Controls.Add(Me.textBoxPos)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.buttonGoOut)
        Me.Controls.Add(Me.textBoxOut)
        Me.Controls.Add(Me.buttonMarkOut)
        Me.Controls.Add(Me.label16)
        Me.Controls.Add(Me.buttonGoIn)
        Me.Controls.Add(Me.textBoxIn)
        Me.Controls.Add(Me.buttonMarkIn)
        Me.Controls.Add(Me.panelPreview)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormTrimmer"
        Me.Text = "Configure file"
        CType(Me.trackPos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelSeek.ResumeLayout(False)
        Me.panelAudio.ResumeLayout(False)
        Me.panelAudio.PerformLayout()
        CType(Me.trackBarRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackBarLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelBC.ResumeLayout(False)
        Me.panelBC.PerformLayout()
        CType(Me.trackBarContrast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackBarBright, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackBarGain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelColors.ResumeLayout(False)
        Me.panelColors.PerformLayout()
        CType(Me.trackBarVLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackBarULevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackBarYLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackBarYGain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trackBarUVGain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel1.ResumeLayout(False)
        Me.panel2.ResumeLayout(False)
        Me.panel2.PerformLayout()
        CType(Me.numericBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numericBT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numericBR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numericBB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numericL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numericT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numericR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numericB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private panelPreview As System.Windows.Forms.Panel
    Private WithEvents buttonPlayPause As System.Windows.Forms.Button
    Private WithEvents trackPos As System.Windows.Forms.TrackBar
    Private WithEvents buttonMarkIn As System.Windows.Forms.Button
    Private WithEvents textBoxIn As System.Windows.Forms.TextBox
    Private WithEvents buttonGoIn As System.Windows.Forms.Button
    Private label16 As System.Windows.Forms.Label
    Private label1 As System.Windows.Forms.Label
    Private WithEvents buttonGoOut As System.Windows.Forms.Button
    Private WithEvents textBoxOut As System.Windows.Forms.TextBox
    Private WithEvents buttonMarkOut As System.Windows.Forms.Button
    Private label2 As System.Windows.Forms.Label
    Private WithEvents buttonGoPos As System.Windows.Forms.Button
    Private WithEvents textBoxPos As System.Windows.Forms.TextBox
    Private labelMarks As System.Windows.Forms.Label
    Private panelSeek As System.Windows.Forms.Panel
    Private WithEvents checkBoxLoop As System.Windows.Forms.CheckBox
    Private WithEvents timerPos As System.Windows.Forms.Timer
    Private label3 As System.Windows.Forms.Label
    Private WithEvents buttonPlayInOut As System.Windows.Forms.Button
    Private WithEvents textBoxDuration As System.Windows.Forms.TextBox
    Private panelAudio As System.Windows.Forms.Panel
    Private label4 As System.Windows.Forms.Label
    Private labelLevelRight As System.Windows.Forms.Label
    Private WithEvents trackBarRight As System.Windows.Forms.TrackBar
    Private label22 As System.Windows.Forms.Label
    Private labelLevelLeft As System.Windows.Forms.Label
    Private WithEvents trackBarLeft As System.Windows.Forms.TrackBar
    Private label23 As System.Windows.Forms.Label
    Private panelBC As System.Windows.Forms.Panel
    Private WithEvents trackBarBright As System.Windows.Forms.TrackBar
    Private WithEvents trackBarGain As System.Windows.Forms.TrackBar
    Private label6 As System.Windows.Forms.Label
    Private WithEvents trackBarContrast As System.Windows.Forms.TrackBar
    Private label8 As System.Windows.Forms.Label
    Private label5 As System.Windows.Forms.Label
    Private panelColors As System.Windows.Forms.Panel
    Private WithEvents trackBarYLevel As System.Windows.Forms.TrackBar
    Private label9 As System.Windows.Forms.Label
    Private label10 As System.Windows.Forms.Label
    Private WithEvents trackBarYGain As System.Windows.Forms.TrackBar
    Private WithEvents trackBarUVGain As System.Windows.Forms.TrackBar
    Private label12 As System.Windows.Forms.Label
    Private WithEvents buttonResetBC As System.Windows.Forms.Button
    Private buttonResetColors As System.Windows.Forms.Button
    Private label13 As System.Windows.Forms.Label
    Private WithEvents trackBarVLevel As System.Windows.Forms.TrackBar
    Private WithEvents trackBarULevel As System.Windows.Forms.TrackBar
    Private label14 As System.Windows.Forms.Label
    Private WithEvents buttonApply As System.Windows.Forms.Button
    Private WithEvents buttonCancel As System.Windows.Forms.Button
    Private WithEvents timerVU As System.Windows.Forms.Timer
    Private WithEvents checkBoxBC As System.Windows.Forms.CheckBox
    Private WithEvents checkBoxColor As System.Windows.Forms.CheckBox
    Private panel1 As System.Windows.Forms.Panel
    Private label11 As System.Windows.Forms.Label
    Private label7 As System.Windows.Forms.Label
    Private label15 As System.Windows.Forms.Label
    Private WithEvents comboBoxMaintainAR As System.Windows.Forms.ComboBox
    Private WithEvents comboBoxAR As System.Windows.Forms.ComboBox
    Private WithEvents comboBoxInterlace As System.Windows.Forms.ComboBox
    Private labelAR As System.Windows.Forms.Label
    Private labelInterlace As System.Windows.Forms.Label
    Private panel2 As System.Windows.Forms.Panel
    Private WithEvents checkBoxCrop As System.Windows.Forms.CheckBox
    Private WithEvents numericL As System.Windows.Forms.NumericUpDown
    Private label17 As System.Windows.Forms.Label
    Private WithEvents numericT As System.Windows.Forms.NumericUpDown
    Private label18 As System.Windows.Forms.Label
    Private WithEvents numericR As System.Windows.Forms.NumericUpDown
    Private label19 As System.Windows.Forms.Label
    Private WithEvents numericB As System.Windows.Forms.NumericUpDown
    Private label20 As System.Windows.Forms.Label
    Private WithEvents numericBL As System.Windows.Forms.NumericUpDown
    Private label21 As System.Windows.Forms.Label
    Private WithEvents numericBT As System.Windows.Forms.NumericUpDown
    Private label24 As System.Windows.Forms.Label
    Private WithEvents numericBR As System.Windows.Forms.NumericUpDown
    Private label25 As System.Windows.Forms.Label
    Private WithEvents numericBB As System.Windows.Forms.NumericUpDown
    Private label26 As System.Windows.Forms.Label
    Private WithEvents checkBoxBorders As System.Windows.Forms.CheckBox

End Class
