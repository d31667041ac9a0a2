namespace SeamlessPlayback2
{
    partial class FormPreview
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.comboAudDevice = new System.Windows.Forms.ComboBox();
            this.label2 = new System.Windows.Forms.Label();
            this.comboVidDevice = new System.Windows.Forms.ComboBox();
            this.label1 = new System.Windows.Forms.Label();
            this.panelPreview = new System.Windows.Forms.Panel();
            this.checkKeepAspect = new System.Windows.Forms.CheckBox();
            this.buttonFullScreen = new System.Windows.Forms.Button();
            this.panelAudio = new System.Windows.Forms.Panel();
            this.trackBarAudio = new System.Windows.Forms.TrackBar();
            this.labelAudioVolume = new System.Windows.Forms.Label();
            this.checkBoxAudio = new System.Windows.Forms.CheckBox();
            this.checkBoxMaster = new System.Windows.Forms.CheckBox();
            this.labelAudQ = new System.Windows.Forms.Label();
            this.labelVidQ = new System.Windows.Forms.Label();
            this.timerStat = new System.Windows.Forms.Timer(this.components);
            this.label3 = new System.Windows.Forms.Label();
            this.comboBoxDI = new System.Windows.Forms.ComboBox();
            this.labelPosOrg = new System.Windows.Forms.Label();
            this.numericL = new System.Windows.Forms.NumericUpDown();
            this.label5 = new System.Windows.Forms.Label();
            this.numericT = new System.Windows.Forms.NumericUpDown();
            this.label6 = new System.Windows.Forms.Label();
            this.numericR = new System.Windows.Forms.NumericUpDown();
            this.label7 = new System.Windows.Forms.Label();
            this.numericB = new System.Windows.Forms.NumericUpDown();
            this.label8 = new System.Windows.Forms.Label();
            this.checkBoxCrop = new System.Windows.Forms.CheckBox();
            this.panelAudio.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarAudio)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericL)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericT)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericR)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericB)).BeginInit();
            this.SuspendLayout();
            // 
            // comboAudDevice
            // 
            this.comboAudDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboAudDevice.FormattingEnabled = true;
            this.comboAudDevice.Location = new System.Drawing.Point(645, 4);
            this.comboAudDevice.Name = "comboAudDevice";
            this.comboAudDevice.Size = new System.Drawing.Size(221, 21);
            this.comboAudDevice.TabIndex = 114;
            this.comboAudDevice.SelectedIndexChanged += new System.EventHandler(this.comboAudDevice_SelectedIndexChanged);
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(529, 8);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(109, 13);
            this.label2.TabIndex = 113;
            this.label2.Text = "Audio Output Device:";
            // 
            // comboVidDevice
            // 
            this.comboVidDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboVidDevice.FormattingEnabled = true;
            this.comboVidDevice.Location = new System.Drawing.Point(290, 5);
            this.comboVidDevice.Name = "comboVidDevice";
            this.comboVidDevice.Size = new System.Drawing.Size(221, 21);
            this.comboVidDevice.TabIndex = 112;
            this.comboVidDevice.SelectedIndexChanged += new System.EventHandler(this.comboVidDevice_SelectedIndexChanged);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(180, 9);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(109, 13);
            this.label1.TabIndex = 111;
            this.label1.Text = "Video Output Device:";
            // 
            // panelPreview
            // 
            this.panelPreview.BackColor = System.Drawing.Color.DodgerBlue;
            this.panelPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.panelPreview.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.panelPreview.Location = new System.Drawing.Point(9, 118);
            this.panelPreview.Name = "panelPreview";
            this.panelPreview.Size = new System.Drawing.Size(857, 576);
            this.panelPreview.TabIndex = 110;
            this.panelPreview.MouseDown += new System.Windows.Forms.MouseEventHandler(this.panelPreview_MouseDown);
            // 
            // checkKeepAspect
            // 
            this.checkKeepAspect.AutoSize = true;
            this.checkKeepAspect.Checked = true;
            this.checkKeepAspect.CheckState = System.Windows.Forms.CheckState.Checked;
            this.checkKeepAspect.Location = new System.Drawing.Point(14, 34);
            this.checkKeepAspect.Name = "checkKeepAspect";
            this.checkKeepAspect.Size = new System.Drawing.Size(87, 17);
            this.checkKeepAspect.TabIndex = 109;
            this.checkKeepAspect.Text = "Keep Aspect";
            this.checkKeepAspect.UseVisualStyleBackColor = true;
            this.checkKeepAspect.CheckedChanged += new System.EventHandler(this.checkKeepAspect_CheckedChanged);
            // 
            // buttonFullScreen
            // 
            this.buttonFullScreen.Location = new System.Drawing.Point(137, 31);
            this.buttonFullScreen.Name = "buttonFullScreen";
            this.buttonFullScreen.Size = new System.Drawing.Size(111, 23);
            this.buttonFullScreen.TabIndex = 108;
            this.buttonFullScreen.Text = "Full Screen";
            this.buttonFullScreen.UseVisualStyleBackColor = true;
            this.buttonFullScreen.Click += new System.EventHandler(this.buttonFullScreen_Click);
            // 
            // panelAudio
            // 
            this.panelAudio.BackColor = System.Drawing.Color.WhiteSmoke;
            this.panelAudio.Controls.Add(this.trackBarAudio);
            this.panelAudio.Controls.Add(this.labelAudioVolume);
            this.panelAudio.Controls.Add(this.checkBoxAudio);
            this.panelAudio.Location = new System.Drawing.Point(8, 59);
            this.panelAudio.Name = "panelAudio";
            this.panelAudio.Size = new System.Drawing.Size(241, 23);
            this.panelAudio.TabIndex = 107;
            // 
            // trackBarAudio
            // 
            this.trackBarAudio.AutoSize = false;
            this.trackBarAudio.Location = new System.Drawing.Point(65, 4);
            this.trackBarAudio.Maximum = 100;
            this.trackBarAudio.Name = "trackBarAudio";
            this.trackBarAudio.Size = new System.Drawing.Size(142, 20);
            this.trackBarAudio.TabIndex = 87;
            this.trackBarAudio.TickStyle = System.Windows.Forms.TickStyle.None;
            this.trackBarAudio.Value = 100;
            this.trackBarAudio.Scroll += new System.EventHandler(this.trackBarAudio_Scroll);
            // 
            // labelAudioVolume
            // 
            this.labelAudioVolume.AutoSize = true;
            this.labelAudioVolume.Location = new System.Drawing.Point(207, 5);
            this.labelAudioVolume.Name = "labelAudioVolume";
            this.labelAudioVolume.Size = new System.Drawing.Size(33, 13);
            this.labelAudioVolume.TabIndex = 88;
            this.labelAudioVolume.Text = "100%";
            // 
            // checkBoxAudio
            // 
            this.checkBoxAudio.AutoSize = true;
            this.checkBoxAudio.Checked = true;
            this.checkBoxAudio.CheckState = System.Windows.Forms.CheckState.Checked;
            this.checkBoxAudio.Location = new System.Drawing.Point(6, 4);
            this.checkBoxAudio.Name = "checkBoxAudio";
            this.checkBoxAudio.Size = new System.Drawing.Size(53, 17);
            this.checkBoxAudio.TabIndex = 83;
            this.checkBoxAudio.Text = "Audio";
            this.checkBoxAudio.UseVisualStyleBackColor = true;
            this.checkBoxAudio.CheckedChanged += new System.EventHandler(this.checkBoxAudio_CheckedChanged);
            // 
            // checkBoxMaster
            // 
            this.checkBoxMaster.AutoSize = true;
            this.checkBoxMaster.Checked = true;
            this.checkBoxMaster.CheckState = System.Windows.Forms.CheckState.Checked;
            this.checkBoxMaster.Location = new System.Drawing.Point(14, 8);
            this.checkBoxMaster.Name = "checkBoxMaster";
            this.checkBoxMaster.Size = new System.Drawing.Size(147, 17);
            this.checkBoxMaster.TabIndex = 115;
            this.checkBoxMaster.Text = "Master Preview ( primary )";
            this.checkBoxMaster.UseVisualStyleBackColor = true;
            this.checkBoxMaster.CheckedChanged += new System.EventHandler(this.checkBoxMaster_CheckedChanged);
            // 
            // labelAudQ
            // 
            this.labelAudQ.BackColor = System.Drawing.Color.WhiteSmoke;
            this.labelAudQ.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.labelAudQ.Location = new System.Drawing.Point(265, 60);
            this.labelAudQ.Name = "labelAudQ";
            this.labelAudQ.Size = new System.Drawing.Size(601, 21);
            this.labelAudQ.TabIndex = 117;
            this.labelAudQ.Text = "Audio:";
            this.labelAudQ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // labelVidQ
            // 
            this.labelVidQ.BackColor = System.Drawing.Color.WhiteSmoke;
            this.labelVidQ.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.labelVidQ.Location = new System.Drawing.Point(265, 32);
            this.labelVidQ.Name = "labelVidQ";
            this.labelVidQ.Size = new System.Drawing.Size(601, 21);
            this.labelVidQ.TabIndex = 116;
            this.labelVidQ.Text = "Video:";
            this.labelVidQ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // timerStat
            // 
            this.timerStat.Tick += new System.EventHandler(this.timerStat_Tick);
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(265, 93);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(64, 13);
            this.label3.TabIndex = 118;
            this.label3.Text = "Deinterlace:";
            // 
            // comboBoxDI
            // 
            this.comboBoxDI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxDI.FormattingEnabled = true;
            this.comboBoxDI.Location = new System.Drawing.Point(335, 89);
            this.comboBoxDI.Name = "comboBoxDI";
            this.comboBoxDI.Size = new System.Drawing.Size(176, 21);
            this.comboBoxDI.TabIndex = 119;
            this.comboBoxDI.SelectedIndexChanged += new System.EventHandler(this.comboBoxDI_SelectedIndexChanged);
            // 
            // labelPosOrg
            // 
            this.labelPosOrg.BackColor = System.Drawing.SystemColors.ControlText;
            this.labelPosOrg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.labelPosOrg.Font = new System.Drawing.Font("Arial", 8F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.labelPosOrg.ForeColor = System.Drawing.Color.Lime;
            this.labelPosOrg.Location = new System.Drawing.Point(9, 92);
            this.labelPosOrg.Name = "labelPosOrg";
            this.labelPosOrg.Size = new System.Drawing.Size(240, 17);
            this.labelPosOrg.TabIndex = 121;
            this.labelPosOrg.Text = "Original Pos: 00:00:00:00";
            this.labelPosOrg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // numericL
            // 
            this.numericL.Increment = new decimal(new int[] {
            2,
            0,
            0,
            0});
            this.numericL.Location = new System.Drawing.Point(627, 89);
            this.numericL.Maximum = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.numericL.Minimum = new decimal(new int[] {
            1000,
            0,
            0,
            -2147483648});
            this.numericL.Name = "numericL";
            this.numericL.Size = new System.Drawing.Size(48, 20);
            this.numericL.TabIndex = 122;
            this.numericL.ValueChanged += new System.EventHandler(this.numericL_ValueChanged);
            // 
            // label5
            // 
            this.label5.BackColor = System.Drawing.Color.White;
            this.label5.Location = new System.Drawing.Point(611, 89);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(16, 20);
            this.label5.TabIndex = 123;
            this.label5.Text = "L";
            this.label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // numericT
            // 
            this.numericT.Increment = new decimal(new int[] {
            2,
            0,
            0,
            0});
            this.numericT.Location = new System.Drawing.Point(691, 89);
            this.numericT.Maximum = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.numericT.Minimum = new decimal(new int[] {
            1000,
            0,
            0,
            -2147483648});
            this.numericT.Name = "numericT";
            this.numericT.Size = new System.Drawing.Size(48, 20);
            this.numericT.TabIndex = 124;
            this.numericT.ValueChanged += new System.EventHandler(this.numericL_ValueChanged);
            // 
            // label6
            // 
            this.label6.BackColor = System.Drawing.Color.White;
            this.label6.Location = new System.Drawing.Point(675, 89);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(16, 20);
            this.label6.TabIndex = 125;
            this.label6.Text = "T";
            this.label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // numericR
            // 
            this.numericR.Increment = new decimal(new int[] {
            2,
            0,
            0,
            0});
            this.numericR.Location = new System.Drawing.Point(755, 89);
            this.numericR.Maximum = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.numericR.Minimum = new decimal(new int[] {
            1000,
            0,
            0,
            -2147483648});
            this.numericR.Name = "numericR";
            this.numericR.Size = new System.Drawing.Size(48, 20);
            this.numericR.TabIndex = 126;
            this.numericR.ValueChanged += new System.EventHandler(this.numericL_ValueChanged);
            // 
            // label7
            // 
            this.label7.BackColor = System.Drawing.Color.White;
            this.label7.Location = new System.Drawing.Point(739, 89);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(16, 20);
            this.label7.TabIndex = 127;
            this.label7.Text = "R";
            this.label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // numericB
            // 
            this.numericB.Increment = new decimal(new int[] {
            2,
            0,
            0,
            0});
            this.numericB.Location = new System.Drawing.Point(819, 89);
            this.numericB.Maximum = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.numericB.Minimum = new decimal(new int[] {
            1000,
            0,
            0,
            -2147483648});
            this.numericB.Name = "numericB";
            this.numericB.Size = new System.Drawing.Size(48, 20);
            this.numericB.TabIndex = 128;
            this.numericB.ValueChanged += new System.EventHandler(this.numericL_ValueChanged);
            // 
            // label8
            // 
            this.label8.BackColor = System.Drawing.Color.White;
            this.label8.Location = new System.Drawing.Point(803, 89);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(16, 20);
            this.label8.TabIndex = 129;
            this.label8.Text = "B";
            this.label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // checkBoxCrop
            // 
            this.checkBoxCrop.AutoSize = true;
            this.checkBoxCrop.Location = new System.Drawing.Point(523, 92);
            this.checkBoxCrop.Name = "checkBoxCrop";
            this.checkBoxCrop.Size = new System.Drawing.Size(84, 17);
            this.checkBoxCrop.TabIndex = 130;
            this.checkBoxCrop.Text = "Enable Crop";
            this.checkBoxCrop.UseVisualStyleBackColor = true;
            this.checkBoxCrop.CheckedChanged += new System.EventHandler(this.checkBoxCrop_CheckedChanged);
            // 
            // FormPreview
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(875, 711);
            this.Controls.Add(this.checkBoxCrop);
            this.Controls.Add(this.numericL);
            this.Controls.Add(this.label5);
            this.Controls.Add(this.numericT);
            this.Controls.Add(this.label6);
            this.Controls.Add(this.numericR);
            this.Controls.Add(this.label7);
            this.Controls.Add(this.numericB);
            this.Controls.Add(this.label8);
            this.Controls.Add(this.labelPosOrg);
            this.Controls.Add(this.comboBoxDI);
            this.Controls.Add(this.label3);
            this.Controls.Add(this.comboAudDevice);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.labelAudQ);
            this.Controls.Add(this.labelVidQ);
            this.Controls.Add(this.checkBoxMaster);
            this.Controls.Add(this.comboVidDevice);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.panelPreview);
            this.Controls.Add(this.checkKeepAspect);
            this.Controls.Add(this.buttonFullScreen);
            this.Controls.Add(this.panelAudio);
            this.Name = "FormPreview";
            this.Text = "Secondary Preview";
            this.Load += new System.EventHandler(this.FormPreview_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.FormPreview_FormClosed);
            this.Resize += new System.EventHandler(this.FormPreview_Resize);
            this.panelAudio.ResumeLayout(false);
            this.panelAudio.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarAudio)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericL)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericT)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericR)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericB)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.ComboBox comboAudDevice;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.ComboBox comboVidDevice;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Panel panelPreview;
        private System.Windows.Forms.CheckBox checkKeepAspect;
        private System.Windows.Forms.Button buttonFullScreen;
        private System.Windows.Forms.Panel panelAudio;
        private System.Windows.Forms.TrackBar trackBarAudio;
        private System.Windows.Forms.Label labelAudioVolume;
        private System.Windows.Forms.CheckBox checkBoxAudio;
        private System.Windows.Forms.CheckBox checkBoxMaster;
        private System.Windows.Forms.Label labelAudQ;
        private System.Windows.Forms.Label labelVidQ;
        private System.Windows.Forms.Timer timerStat;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.ComboBox comboBoxDI;
        private System.Windows.Forms.Label labelPosOrg;
        private System.Windows.Forms.NumericUpDown numericL;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.NumericUpDown numericT;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.NumericUpDown numericR;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.NumericUpDown numericB;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.CheckBox checkBoxCrop;
    }
}
