Partial Class FormBA
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.dataGridCGProps = New System.Windows.Forms.DataGridView()
        Me.dataGridBreacs = New System.Windows.Forms.DataGridView()
        Me.buttonSetBreacksSch = New System.Windows.Forms.Button()
        Me.buttonSetCGProps = New System.Windows.Forms.Button()
        Me.label4 = New System.Windows.Forms.Label()
        Me.labelCaption = New System.Windows.Forms.Label()
        Me.timerStart = New System.Windows.Forms.Timer(Me.components)
        Me.splitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.cgnameitem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cgvalue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cgtimein = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cgtimeshow = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cgtimeramp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cgshow = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cgitem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cgblock = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cgcomposition = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cgmap = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dataGridCGProps, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dataGridBreacs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitContainer1.Panel1.SuspendLayout()
        Me.splitContainer1.Panel2.SuspendLayout()
        Me.splitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dataGridCGProps
        '
        Me.dataGridCGProps.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dataGridCGProps.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dataGridCGProps.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGridCGProps.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cgnameitem, Me.cgvalue, Me.cgtimein, Me.cgtimeshow, Me.cgtimeramp, Me.cgshow, Me.cgitem, Me.cgblock, Me.cgcomposition, Me.cgmap})
        Me.dataGridCGProps.Location = New System.Drawing.Point(6, 16)
        Me.dataGridCGProps.Name = "dataGridCGProps"
        Me.dataGridCGProps.RowTemplate.Height = 18
        Me.dataGridCGProps.Size = New System.Drawing.Size(584, 152)
        Me.dataGridCGProps.TabIndex = 2
        '
        'dataGridBreacs
        '
        Me.dataGridBreacs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dataGridBreacs.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dataGridBreacs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGridBreacs.Location = New System.Drawing.Point(6, 16)
        Me.dataGridBreacs.Name = "dataGridBreacs"
        Me.dataGridBreacs.RowTemplate.Height = 18
        Me.dataGridBreacs.Size = New System.Drawing.Size(584, 155)
        Me.dataGridBreacs.TabIndex = 3
        '
        'buttonSetBreacksSch
        '
        Me.buttonSetBreacksSch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonSetBreacksSch.Location = New System.Drawing.Point(470, 177)
        Me.buttonSetBreacksSch.Name = "buttonSetBreacksSch"
        Me.buttonSetBreacksSch.Size = New System.Drawing.Size(120, 23)
        Me.buttonSetBreacksSch.TabIndex = 4
        Me.buttonSetBreacksSch.Text = "Update breaks"
        Me.buttonSetBreacksSch.UseVisualStyleBackColor = True
        '
        'buttonSetCGProps
        '
        Me.buttonSetCGProps.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonSetCGProps.Location = New System.Drawing.Point(470, 174)
        Me.buttonSetCGProps.Name = "buttonSetCGProps"
        Me.buttonSetCGProps.Size = New System.Drawing.Size(120, 23)
        Me.buttonSetCGProps.TabIndex = 5
        Me.buttonSetCGProps.Text = "Update CG props"
        Me.buttonSetCGProps.UseVisualStyleBackColor = True
        '
        'label4
        '
        Me.label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label4.AutoSize = True
        Me.label4.Location = New System.Drawing.Point(3, 0)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(240, 13)
        Me.label4.TabIndex = 7
        Me.label4.Text = "CG Automation (Broadcast Automation SDK Only)"
        '
        'labelCaption
        '
        Me.labelCaption.AutoSize = True
        Me.labelCaption.Location = New System.Drawing.Point(3, 0)
        Me.labelCaption.Name = "labelCaption"
        Me.labelCaption.Size = New System.Drawing.Size(90, 13)
        Me.labelCaption.TabIndex = 8
        Me.labelCaption.Text = "Breaks/Schedule"
        '
        'timerStart
        '
        Me.timerStart.Interval = 5000
        '
        'splitContainer1
        '
        Me.splitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splitContainer1.Location = New System.Drawing.Point(2, 2)
        Me.splitContainer1.Name = "splitContainer1"
        Me.splitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitContainer1.Panel1
        '
        Me.splitContainer1.Panel1.Controls.Add(Me.dataGridBreacs)
        Me.splitContainer1.Panel1.Controls.Add(Me.labelCaption)
        Me.splitContainer1.Panel1.Controls.Add(Me.buttonSetBreacksSch)
        '
        'splitContainer1.Panel2
        '
        Me.splitContainer1.Panel2.Controls.Add(Me.label4)
        Me.splitContainer1.Panel2.Controls.Add(Me.buttonSetCGProps)
        Me.splitContainer1.Panel2.Controls.Add(Me.dataGridCGProps)
        Me.splitContainer1.Size = New System.Drawing.Size(593, 407)
        Me.splitContainer1.SplitterDistance = 203
        Me.splitContainer1.TabIndex = 9
        '
        'cgnameitem
        '
        Me.cgnameitem.HeaderText = "name (cg-item)"
        Me.cgnameitem.Name = "cgnameitem"
        Me.cgnameitem.Width = 110
        '
        'cgvalue
        '
        Me.cgvalue.HeaderText = "value (text/path)"
        Me.cgvalue.Name = "cgvalue"
        Me.cgvalue.Width = 110
        '
        'cgtimein
        '
        Me.cgtimein.HeaderText = "cg-time-in"
        Me.cgtimein.Name = "cgtimein"
        Me.cgtimein.Width = 60
        '
        'cgtimeshow
        '
        Me.cgtimeshow.HeaderText = "cg-time-show"
        Me.cgtimeshow.Name = "cgtimeshow"
        Me.cgtimeshow.Width = 70
        '
        'cgtimeramp
        '
        Me.cgtimeramp.HeaderText = "cg-time-ramp"
        Me.cgtimeramp.Name = "cgtimeramp"
        Me.cgtimeramp.Width = 70
        '
        'cgshow
        '
        Me.cgshow.HeaderText = "cg-show"
        Me.cgshow.Name = "cgshow"
        Me.cgshow.Width = 60
        '
        'cgitem
        '
        Me.cgitem.HeaderText = "cg-item"
        Me.cgitem.Name = "cgitem"
        Me.cgitem.Width = 60
        '
        'cgblock
        '
        Me.cgblock.HeaderText = "cg-block"
        Me.cgblock.Name = "cgblock"
        Me.cgblock.Width = 60
        '
        'cgcomposition
        '
        Me.cgcomposition.HeaderText = "cg-composition"
        Me.cgcomposition.Name = "cgcomposition"
        Me.cgcomposition.Width = 110
        '
        'cgmap
        '
        Me.cgmap.HeaderText = "cg-map"
        Me.cgmap.Name = "cgmap"
        Me.cgmap.Width = 60
        '
        'FormBA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CInt(Fix(CShort(222))), CInt(Fix(CShort(232))), CInt(Fix(CShort(254))))
        Me.ClientSize = New System.Drawing.Size(598, 410)
        Me.Controls.Add(Me.splitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MinimumSize = New System.Drawing.Size(614, 444)
        Me.Name = "FormBA"
        Me.Text = "BroadcastAutomation"
        CType(Me.dataGridCGProps, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dataGridBreacs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitContainer1.Panel1.ResumeLayout(False)
        Me.splitContainer1.Panel1.PerformLayout()
        Me.splitContainer1.Panel2.ResumeLayout(False)
        Me.splitContainer1.Panel2.PerformLayout()
        Me.splitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents buttonSetBreacksSch As System.Windows.Forms.Button
    Private WithEvents buttonSetCGProps As System.Windows.Forms.Button
    Private label4 As System.Windows.Forms.Label
    Private labelCaption As System.Windows.Forms.Label
    Private timerStart As System.Windows.Forms.Timer
    Private splitContainer1 As System.Windows.Forms.SplitContainer
    Private cgnameitem As System.Windows.Forms.DataGridViewTextBoxColumn
    Private cgvalue As System.Windows.Forms.DataGridViewTextBoxColumn
    Private cgtimein As System.Windows.Forms.DataGridViewTextBoxColumn
    Private cgtimeshow As System.Windows.Forms.DataGridViewTextBoxColumn
    Private cgtimeramp As System.Windows.Forms.DataGridViewTextBoxColumn
    Private cgshow As System.Windows.Forms.DataGridViewTextBoxColumn
    Private cgitem As System.Windows.Forms.DataGridViewTextBoxColumn
    Private cgblock As System.Windows.Forms.DataGridViewTextBoxColumn
    Private cgcomposition As System.Windows.Forms.DataGridViewTextBoxColumn
    Private cgmap As System.Windows.Forms.DataGridViewTextBoxColumn
    Private dataGridCGProps As DataGridView
    Private dataGridBreacs As DataGridView
End Class
