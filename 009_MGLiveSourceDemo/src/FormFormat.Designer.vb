Partial Class FormFormat
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    Private Sub InitializeComponent()
        Me.numericWidth = New System.Windows.Forms.NumericUpDown
        Me.label1 = New System.Windows.Forms.Label
        Me.label2 = New System.Windows.Forms.Label
        Me.numericHeigh = New System.Windows.Forms.NumericUpDown
        Me.label3 = New System.Windows.Forms.Label
        Me.numericRate = New System.Windows.Forms.NumericUpDown
        Me.label4 = New System.Windows.Forms.Label
        Me.comboFCC = New System.Windows.Forms.ComboBox
        Me.buttonOk = New System.Windows.Forms.Button
        Me.buttonCancel = New System.Windows.Forms.Button
        CType(Me.numericWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numericHeigh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numericRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'numericWidth
        '
        Me.numericWidth.Location = New System.Drawing.Point(46, 6)
        Me.numericWidth.Maximum = New Decimal(New Integer() {2048, 0, 0, 0})
        Me.numericWidth.Minimum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.numericWidth.Name = "numericWidth"
        Me.numericWidth.Size = New System.Drawing.Size(49, 20)
        Me.numericWidth.TabIndex = 0
        Me.numericWidth.Value = New Decimal(New Integer() {720, 0, 0, 0})
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(5, 9)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(38, 13)
        Me.label1.TabIndex = 1
        Me.label1.Text = "Width:"
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(101, 9)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(38, 13)
        Me.label2.TabIndex = 3
        Me.label2.Text = "Heigh:"
        '
        'numericHeigh
        '
        Me.numericHeigh.Location = New System.Drawing.Point(140, 6)
        Me.numericHeigh.Maximum = New Decimal(New Integer() {2048, 0, 0, 0})
        Me.numericHeigh.Minimum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.numericHeigh.Name = "numericHeigh"
        Me.numericHeigh.Size = New System.Drawing.Size(48, 20)
        Me.numericHeigh.TabIndex = 2
        Me.numericHeigh.Value = New Decimal(New Integer() {576, 0, 0, 0})
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(194, 10)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(65, 13)
        Me.label3.TabIndex = 5
        Me.label3.Text = "Frame Rate:"
        '
        'numericRate
        '
        Me.numericRate.DecimalPlaces = 2
        Me.numericRate.Location = New System.Drawing.Point(265, 6)
        Me.numericRate.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numericRate.Name = "numericRate"
        Me.numericRate.Size = New System.Drawing.Size(50, 20)
        Me.numericRate.TabIndex = 4
        Me.numericRate.Value = New Decimal(New Integer() {25, 0, 0, 0})
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Location = New System.Drawing.Point(321, 10)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(63, 13)
        Me.label4.TabIndex = 6
        Me.label4.Text = "Colorspace:"
        '
        'comboFCC
        '
        Me.comboFCC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboFCC.FormattingEnabled = True
        Me.comboFCC.Location = New System.Drawing.Point(390, 5)
        Me.comboFCC.Name = "comboFCC"
        Me.comboFCC.Size = New System.Drawing.Size(108, 21)
        Me.comboFCC.TabIndex = 7
        '
        'buttonOk
        '
        Me.buttonOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buttonOk.Location = New System.Drawing.Point(339, 32)
        Me.buttonOk.Name = "buttonOk"
        Me.buttonOk.Size = New System.Drawing.Size(75, 23)
        Me.buttonOk.TabIndex = 8
        Me.buttonOk.Text = "OK"
        Me.buttonOk.UseVisualStyleBackColor = True
        '
        'buttonCancel
        '
        Me.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buttonCancel.Location = New System.Drawing.Point(423, 32)
        Me.buttonCancel.Name = "buttonCancel"
        Me.buttonCancel.Size = New System.Drawing.Size(75, 23)
        Me.buttonCancel.TabIndex = 9
        Me.buttonCancel.Text = "Cancel"
        Me.buttonCancel.UseVisualStyleBackColor = True
        '
        'FormFormat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(506, 63)
        Me.Controls.Add(Me.buttonCancel)
        Me.Controls.Add(Me.buttonOk)
        Me.Controls.Add(Me.comboFCC)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.numericRate)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.numericHeigh)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.numericWidth)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FormFormat"
        Me.Text = "Custom Format"
        CType(Me.numericWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numericHeigh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numericRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents buttonOk As System.Windows.Forms.Button
    Private buttonCancel As System.Windows.Forms.Button
    Private numericWidth As System.Windows.Forms.NumericUpDown
    Private label1 As System.Windows.Forms.Label
    Private label2 As System.Windows.Forms.Label
    Private numericHeigh As System.Windows.Forms.NumericUpDown
    Private label3 As System.Windows.Forms.Label
    Private numericRate As System.Windows.Forms.NumericUpDown
    Private label4 As System.Windows.Forms.Label
    Private comboFCC As System.Windows.Forms.ComboBox
End Class
