/*
 * Windows Forms window that drives two media objects against one source chosen from a list. A
 * preview object renders the source into panelPreview on the chosen video and audio output
 * devices, and a capture object writes the same source to a file. Form1_Load creates the info,
 * capture and preview objects, then fills the source list, the device lists and the capture format
 * and codec lists. Connect then initialises or reattaches both objects to the selected row's
 * object, while Start, Pause, Switch and Stop drive the capture and a timer polls its progress
 * into labels. The flag m_bUpdateNow keeps combo change handlers from writing back to the capture
 * object while their lists are being refilled.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing;
using MGCORELib;
using MGCAPTURELib;

namespace MGCapture
{
    public class Form1 : System.Windows.Forms.Form
    {

        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.PictureBox pictureBox1;
        private System.Windows.Forms.CheckBox checkKeepAspect;
        private System.Windows.Forms.Button buttonFullScreen;
        private System.Windows.Forms.Panel panelAudio;
        private System.Windows.Forms.TrackBar trackBarAudio;
        private System.Windows.Forms.Label labelAudioVolume;
        private System.Windows.Forms.CheckBox checkBoxAudio;
        private System.Windows.Forms.Panel panelPreview;
        private System.Windows.Forms.ListView listSinks;
        private System.Windows.Forms.ColumnHeader columnSinkName;
        private System.Windows.Forms.ColumnHeader columnMedia;
        private System.Windows.Forms.ColumnHeader columnState;
        private System.Windows.Forms.Button buttonConnect;
        private System.Windows.Forms.Button buttonDisconnect;
        private System.Windows.Forms.Button buttonRefresh;
        private System.Windows.Forms.ColumnHeader columnType;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.ComboBox comboVidDevice;
        private System.Windows.Forms.ComboBox comboAudDevice;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Panel panelMPEG;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Button buttonSwitch;
        private System.Windows.Forms.Button buttonStop;
        private System.Windows.Forms.Button buttonStart;
        private System.Windows.Forms.Button buttonProps;
        private System.Windows.Forms.CheckBox checkBoxAddTime;
        private System.Windows.Forms.Label labelCapture;
        private System.Windows.Forms.SaveFileDialog saveFileCapture;
        private System.Windows.Forms.Timer timerCapture;
        private System.Windows.Forms.CheckBox checkBoxLive;
        private System.Windows.Forms.CheckBox checkBoxVideo;
        private System.Windows.Forms.CheckBox checkBoxDirect;
        private System.Windows.Forms.CheckBox checkBoxCapture_w_Preview;
        private System.Windows.Forms.Label labelOutBuffers;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.ComboBox comboBoxCapFormat;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.ComboBox comboBoxCapAudio;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.ComboBox comboBoxCapVideo;
        private System.Windows.Forms.TextBox textBoxVBitrate;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.TextBox textBoxABitrate;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Button buttonASet;
        private System.Windows.Forms.TextBox textBoxAProps;
        private System.Windows.Forms.Button buttonVSet;
        private System.Windows.Forms.TextBox textBoxVProps;
        private System.Windows.Forms.Button buttonSetProps;
        private System.Windows.Forms.TextBox textBoxProps;
        private System.Windows.Forms.Button buttonAProps;
        private System.Windows.Forms.Button buttonVProps;
        private System.Windows.Forms.Button buttonLoad;
        private System.Windows.Forms.Button buttonSave;
        private System.Windows.Forms.OpenFileDialog openFileConfig;
        private System.Windows.Forms.SaveFileDialog saveFileConfig;
        private System.Windows.Forms.Button buttonPause;
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.Container components = null;
        /// <summary>
        /// Renders the connected source into panelPreview; it is created in Form1_Load, and nearly
        /// every handler calls it inside a try block that swallows failures.
        /// </summary>
        private MGCORELib.CoMGPreviewClass m_objMGPreview = null;
        /// <summary>
        /// Lists the objects offered in the sink list; each row's Tag holds the object returned by
        /// GetObject, which Connect hands to the preview and capture objects.
        /// </summary>
        private MGCORELib.CoMGObjectInfoClass m_objMGInfo = null;

        /// <summary>
        /// Writes the connected source to a file and holds the format, codec and property settings
        /// shown in panelMPEG.
        /// </summary>
        private MGCAPTURELib.CoMGCaptureClass m_objMGCapture = null;
        /// <summary>
        /// True while UpdateFormats or UpdateAVCodecs refills the combos, so the
        /// SelectedIndexChanged handlers don't push the selection back into the capture object
        /// while it is being refilled.
        /// </summary>
        private bool m_bUpdateNow = false;

        /// <summary>
        /// Disposes only the designer container, which here holds timerCapture; the three media
        /// objects are closed in Form1_FormClosed rather than here.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Form1));
            this.label4 = new System.Windows.Forms.Label();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            this.checkKeepAspect = new System.Windows.Forms.CheckBox();
            this.buttonFullScreen = new System.Windows.Forms.Button();
            this.panelAudio = new System.Windows.Forms.Panel();
            this.trackBarAudio = new System.Windows.Forms.TrackBar();
            this.labelAudioVolume = new System.Windows.Forms.Label();
            this.checkBoxAudio = new System.Windows.Forms.CheckBox();
            this.panelPreview = new System.Windows.Forms.Panel();
            this.labelCapture = new System.Windows.Forms.Label();
            this.listSinks = new System.Windows.Forms.ListView();
            this.columnSinkName = new System.Windows.Forms.ColumnHeader();
            this.columnMedia = new System.Windows.Forms.ColumnHeader();
            this.columnType = new System.Windows.Forms.ColumnHeader();
            this.columnState = new System.Windows.Forms.ColumnHeader();
            this.buttonConnect = new System.Windows.Forms.Button();
            this.buttonDisconnect = new System.Windows.Forms.Button();
            this.buttonRefresh = new System.Windows.Forms.Button();
            this.label1 = new System.Windows.Forms.Label();
            this.comboVidDevice = new System.Windows.Forms.ComboBox();
            this.comboAudDevice = new System.Windows.Forms.ComboBox();
            this.label2 = new System.Windows.Forms.Label();
            this.panelMPEG = new System.Windows.Forms.Panel();
            this.buttonSave = new System.Windows.Forms.Button();
            this.buttonLoad = new System.Windows.Forms.Button();
            this.buttonAProps = new System.Windows.Forms.Button();
            this.buttonVProps = new System.Windows.Forms.Button();
            this.buttonSetProps = new System.Windows.Forms.Button();
            this.textBoxProps = new System.Windows.Forms.TextBox();
            this.buttonASet = new System.Windows.Forms.Button();
            this.textBoxAProps = new System.Windows.Forms.TextBox();
            this.buttonVSet = new System.Windows.Forms.Button();
            this.textBoxVProps = new System.Windows.Forms.TextBox();
            this.label9 = new System.Windows.Forms.Label();
            this.textBoxABitrate = new System.Windows.Forms.TextBox();
            this.label8 = new System.Windows.Forms.Label();
            this.textBoxVBitrate = new System.Windows.Forms.TextBox();
            this.labelOutBuffers = new System.Windows.Forms.Label();
            this.comboBoxCapAudio = new System.Windows.Forms.ComboBox();
            this.comboBoxCapVideo = new System.Windows.Forms.ComboBox();
            this.label5 = new System.Windows.Forms.Label();
            this.comboBoxCapFormat = new System.Windows.Forms.ComboBox();
            this.checkBoxCapture_w_Preview = new System.Windows.Forms.CheckBox();
            this.checkBoxDirect = new System.Windows.Forms.CheckBox();
            this.buttonSwitch = new System.Windows.Forms.Button();
            this.buttonStop = new System.Windows.Forms.Button();
            this.buttonStart = new System.Windows.Forms.Button();
            this.buttonProps = new System.Windows.Forms.Button();
            this.checkBoxAddTime = new System.Windows.Forms.CheckBox();
            this.label3 = new System.Windows.Forms.Label();
            this.label7 = new System.Windows.Forms.Label();
            this.label6 = new System.Windows.Forms.Label();
            this.saveFileCapture = new System.Windows.Forms.SaveFileDialog();
            this.timerCapture = new System.Windows.Forms.Timer(this.components);
            this.checkBoxLive = new System.Windows.Forms.CheckBox();
            this.checkBoxVideo = new System.Windows.Forms.CheckBox();
            this.openFileConfig = new System.Windows.Forms.OpenFileDialog();
            this.saveFileConfig = new System.Windows.Forms.SaveFileDialog();
            this.buttonPause = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
            this.panelAudio.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarAudio)).BeginInit();
            this.panelPreview.SuspendLayout();
            this.panelMPEG.SuspendLayout();
            this.SuspendLayout();
            // 
            // label4
            // 
            this.label4.Location = new System.Drawing.Point(12, 65);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(178, 48);
            this.label4.TabIndex = 38;
            this.label4.Text = "AlnoDex MGCapture Demo Copyright 2008 AlnoDex http://www.alnodex.com";
            this.label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pictureBox1
            // 
            this.pictureBox1.Image = ((System.Drawing.Image)(resources.GetObject("pictureBox1.Image")));
            this.pictureBox1.Location = new System.Drawing.Point(12, 10);
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new System.Drawing.Size(178, 50);
            this.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.pictureBox1.TabIndex = 37;
            this.pictureBox1.TabStop = false;
            // 
            // checkKeepAspect
            // 
            this.checkKeepAspect.AutoSize = true;
            this.checkKeepAspect.Location = new System.Drawing.Point(327, 489);
            this.checkKeepAspect.Name = "checkKeepAspect";
            this.checkKeepAspect.Size = new System.Drawing.Size(87, 17);
            this.checkKeepAspect.TabIndex = 97;
            this.checkKeepAspect.Text = "Keep Aspect";
            this.checkKeepAspect.UseVisualStyleBackColor = true;
            this.checkKeepAspect.CheckedChanged += new System.EventHandler(this.checkKeepAspect_CheckedChanged);
            // 
            // buttonFullScreen
            // 
            this.buttonFullScreen.Location = new System.Drawing.Point(417, 485);
            this.buttonFullScreen.Name = "buttonFullScreen";
            this.buttonFullScreen.Size = new System.Drawing.Size(82, 23);
            this.buttonFullScreen.TabIndex = 96;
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
            this.panelAudio.Location = new System.Drawing.Point(12, 485);
            this.panelAudio.Name = "panelAudio";
            this.panelAudio.Size = new System.Drawing.Size(241, 23);
            this.panelAudio.TabIndex = 95;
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
            // panelPreview
            // 
            this.panelPreview.BackColor = System.Drawing.Color.DodgerBlue;
            this.panelPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.panelPreview.Controls.Add(this.labelCapture);
            this.panelPreview.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.panelPreview.Location = new System.Drawing.Point(12, 125);
            this.panelPreview.Name = "panelPreview";
            this.panelPreview.Size = new System.Drawing.Size(487, 354);
            this.panelPreview.TabIndex = 98;
            this.panelPreview.MouseDown += new System.Windows.Forms.MouseEventHandler(this.panelPreview_MouseDown);
            // 
            // labelCapture
            // 
            this.labelCapture.BackColor = System.Drawing.Color.Red;
            this.labelCapture.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.labelCapture.ForeColor = System.Drawing.Color.White;
            this.labelCapture.Location = new System.Drawing.Point(140, 8);
            this.labelCapture.Name = "labelCapture";
            this.labelCapture.Size = new System.Drawing.Size(335, 15);
            this.labelCapture.TabIndex = 56;
            this.labelCapture.Text = "MG Capturing: 00:00:00:00";
            this.labelCapture.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.labelCapture.Visible = false;
            // 
            // listSinks
            // 
            this.listSinks.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnSinkName,
            this.columnMedia,
            this.columnType,
            this.columnState});
            this.listSinks.FullRowSelect = true;
            this.listSinks.GridLines = true;
            this.listSinks.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
            this.listSinks.HideSelection = false;
            this.listSinks.LabelWrap = false;
            this.listSinks.Location = new System.Drawing.Point(202, 10);
            this.listSinks.MultiSelect = false;
            this.listSinks.Name = "listSinks";
            this.listSinks.Size = new System.Drawing.Size(650, 79);
            this.listSinks.TabIndex = 99;
            this.listSinks.UseCompatibleStateImageBehavior = false;
            this.listSinks.View = System.Windows.Forms.View.Details;
            this.listSinks.SelectedIndexChanged += new System.EventHandler(this.listSinks_SelectedIndexChanged);
            // 
            // columnSinkName
            // 
            this.columnSinkName.Text = "Sink Name";
            this.columnSinkName.Width = 220;
            // 
            // columnMedia
            // 
            this.columnMedia.Text = "Media";
            this.columnMedia.Width = 340;
            // 
            // columnType
            // 
            this.columnType.Text = "Type";
            // 
            // columnState
            // 
            this.columnState.Text = "State";
            this.columnState.Width = 67;
            // 
            // buttonConnect
            // 
            this.buttonConnect.Enabled = false;
            this.buttonConnect.Location = new System.Drawing.Point(856, 9);
            this.buttonConnect.Name = "buttonConnect";
            this.buttonConnect.Size = new System.Drawing.Size(103, 23);
            this.buttonConnect.TabIndex = 100;
            this.buttonConnect.Text = "Connect";
            this.buttonConnect.UseVisualStyleBackColor = true;
            this.buttonConnect.Click += new System.EventHandler(this.buttonConnect_Click);
            // 
            // buttonDisconnect
            // 
            this.buttonDisconnect.Enabled = false;
            this.buttonDisconnect.Location = new System.Drawing.Point(856, 36);
            this.buttonDisconnect.Name = "buttonDisconnect";
            this.buttonDisconnect.Size = new System.Drawing.Size(103, 23);
            this.buttonDisconnect.TabIndex = 101;
            this.buttonDisconnect.Text = "Disconnect";
            this.buttonDisconnect.UseVisualStyleBackColor = true;
            this.buttonDisconnect.Click += new System.EventHandler(this.buttonDisconnect_Click);
            // 
            // buttonRefresh
            // 
            this.buttonRefresh.Location = new System.Drawing.Point(856, 65);
            this.buttonRefresh.Name = "buttonRefresh";
            this.buttonRefresh.Size = new System.Drawing.Size(103, 23);
            this.buttonRefresh.TabIndex = 102;
            this.buttonRefresh.Text = "Refresh List";
            this.buttonRefresh.UseVisualStyleBackColor = true;
            this.buttonRefresh.Click += new System.EventHandler(this.buttonRefresh_Click);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(199, 98);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(109, 13);
            this.label1.TabIndex = 103;
            this.label1.Text = "Video Output Device:";
            // 
            // comboVidDevice
            // 
            this.comboVidDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboVidDevice.FormattingEnabled = true;
            this.comboVidDevice.Location = new System.Drawing.Point(309, 94);
            this.comboVidDevice.Name = "comboVidDevice";
            this.comboVidDevice.Size = new System.Drawing.Size(190, 21);
            this.comboVidDevice.TabIndex = 104;
            this.comboVidDevice.SelectedIndexChanged += new System.EventHandler(this.comboVidDevice_SelectedIndexChanged);
            // 
            // comboAudDevice
            // 
            this.comboAudDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboAudDevice.FormattingEnabled = true;
            this.comboAudDevice.Location = new System.Drawing.Point(616, 95);
            this.comboAudDevice.Name = "comboAudDevice";
            this.comboAudDevice.Size = new System.Drawing.Size(236, 21);
            this.comboAudDevice.TabIndex = 106;
            this.comboAudDevice.SelectedIndexChanged += new System.EventHandler(this.comboAudDevice_SelectedIndexChanged);
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(507, 99);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(109, 13);
            this.label2.TabIndex = 105;
            this.label2.Text = "Audio Output Device:";
            // 
            // panelMPEG
            // 
            this.panelMPEG.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.panelMPEG.Controls.Add(this.buttonPause);
            this.panelMPEG.Controls.Add(this.buttonSave);
            this.panelMPEG.Controls.Add(this.buttonLoad);
            this.panelMPEG.Controls.Add(this.buttonAProps);
            this.panelMPEG.Controls.Add(this.buttonVProps);
            this.panelMPEG.Controls.Add(this.buttonSetProps);
            this.panelMPEG.Controls.Add(this.textBoxProps);
            this.panelMPEG.Controls.Add(this.buttonASet);
            this.panelMPEG.Controls.Add(this.textBoxAProps);
            this.panelMPEG.Controls.Add(this.buttonVSet);
            this.panelMPEG.Controls.Add(this.textBoxVProps);
            this.panelMPEG.Controls.Add(this.label9);
            this.panelMPEG.Controls.Add(this.textBoxABitrate);
            this.panelMPEG.Controls.Add(this.label8);
            this.panelMPEG.Controls.Add(this.textBoxVBitrate);
            this.panelMPEG.Controls.Add(this.labelOutBuffers);
            this.panelMPEG.Controls.Add(this.comboBoxCapAudio);
            this.panelMPEG.Controls.Add(this.comboBoxCapVideo);
            this.panelMPEG.Controls.Add(this.label5);
            this.panelMPEG.Controls.Add(this.comboBoxCapFormat);
            this.panelMPEG.Controls.Add(this.checkBoxCapture_w_Preview);
            this.panelMPEG.Controls.Add(this.checkBoxDirect);
            this.panelMPEG.Controls.Add(this.buttonSwitch);
            this.panelMPEG.Controls.Add(this.buttonStop);
            this.panelMPEG.Controls.Add(this.buttonStart);
            this.panelMPEG.Controls.Add(this.buttonProps);
            this.panelMPEG.Controls.Add(this.checkBoxAddTime);
            this.panelMPEG.Controls.Add(this.label3);
            this.panelMPEG.Controls.Add(this.label7);
            this.panelMPEG.Controls.Add(this.label6);
            this.panelMPEG.Location = new System.Drawing.Point(506, 125);
            this.panelMPEG.Name = "panelMPEG";
            this.panelMPEG.Size = new System.Drawing.Size(455, 354);
            this.panelMPEG.TabIndex = 107;
            // 
            // buttonSave
            // 
            this.buttonSave.Location = new System.Drawing.Point(358, 5);
            this.buttonSave.Name = "buttonSave";
            this.buttonSave.Size = new System.Drawing.Size(94, 21);
            this.buttonSave.TabIndex = 80;
            this.buttonSave.Text = "Save Config";
            this.buttonSave.UseVisualStyleBackColor = true;
            this.buttonSave.Click += new System.EventHandler(this.buttonSave_Click);
            // 
            // buttonLoad
            // 
            this.buttonLoad.Location = new System.Drawing.Point(358, 28);
            this.buttonLoad.Name = "buttonLoad";
            this.buttonLoad.Size = new System.Drawing.Size(94, 21);
            this.buttonLoad.TabIndex = 79;
            this.buttonLoad.Text = "Load Config";
            this.buttonLoad.UseVisualStyleBackColor = true;
            this.buttonLoad.Click += new System.EventHandler(this.buttonLoad_Click);
            // 
            // buttonAProps
            // 
            this.buttonAProps.Location = new System.Drawing.Point(358, 254);
            this.buttonAProps.Name = "buttonAProps";
            this.buttonAProps.Size = new System.Drawing.Size(94, 21);
            this.buttonAProps.TabIndex = 78;
            this.buttonAProps.Text = "Show Props";
            this.buttonAProps.UseVisualStyleBackColor = true;
            this.buttonAProps.Click += new System.EventHandler(this.buttonAProps_Click);
            // 
            // buttonVProps
            // 
            this.buttonVProps.Location = new System.Drawing.Point(358, 181);
            this.buttonVProps.Name = "buttonVProps";
            this.buttonVProps.Size = new System.Drawing.Size(94, 21);
            this.buttonVProps.TabIndex = 77;
            this.buttonVProps.Text = "Show Props";
            this.buttonVProps.UseVisualStyleBackColor = true;
            this.buttonVProps.Click += new System.EventHandler(this.buttonVProps_Click);
            // 
            // buttonSetProps
            // 
            this.buttonSetProps.Location = new System.Drawing.Point(358, 87);
            this.buttonSetProps.Name = "buttonSetProps";
            this.buttonSetProps.Size = new System.Drawing.Size(94, 21);
            this.buttonSetProps.TabIndex = 76;
            this.buttonSetProps.Text = "Update Props";
            this.buttonSetProps.UseVisualStyleBackColor = true;
            this.buttonSetProps.Click += new System.EventHandler(this.buttonSetProps_Click);
            // 
            // textBoxProps
            // 
            this.textBoxProps.Location = new System.Drawing.Point(7, 88);
            this.textBoxProps.Multiline = true;
            this.textBoxProps.Name = "textBoxProps";
            this.textBoxProps.Size = new System.Drawing.Size(348, 40);
            this.textBoxProps.TabIndex = 75;
            // 
            // buttonASet
            // 
            this.buttonASet.Location = new System.Drawing.Point(358, 231);
            this.buttonASet.Name = "buttonASet";
            this.buttonASet.Size = new System.Drawing.Size(94, 21);
            this.buttonASet.TabIndex = 74;
            this.buttonASet.Text = "Update Props";
            this.buttonASet.UseVisualStyleBackColor = true;
            this.buttonASet.Click += new System.EventHandler(this.buttonASet_Click);
            // 
            // textBoxAProps
            // 
            this.textBoxAProps.Location = new System.Drawing.Point(8, 231);
            this.textBoxAProps.Multiline = true;
            this.textBoxAProps.Name = "textBoxAProps";
            this.textBoxAProps.Size = new System.Drawing.Size(347, 44);
            this.textBoxAProps.TabIndex = 73;
            // 
            // buttonVSet
            // 
            this.buttonVSet.Location = new System.Drawing.Point(358, 159);
            this.buttonVSet.Name = "buttonVSet";
            this.buttonVSet.Size = new System.Drawing.Size(94, 21);
            this.buttonVSet.TabIndex = 72;
            this.buttonVSet.Text = "Update Props";
            this.buttonVSet.UseVisualStyleBackColor = true;
            this.buttonVSet.Click += new System.EventHandler(this.buttonVSet_Click);
            // 
            // textBoxVProps
            // 
            this.textBoxVProps.Location = new System.Drawing.Point(7, 160);
            this.textBoxVProps.Multiline = true;
            this.textBoxVProps.Name = "textBoxVProps";
            this.textBoxVProps.Size = new System.Drawing.Size(348, 40);
            this.textBoxVProps.TabIndex = 71;
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Location = new System.Drawing.Point(361, 209);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(24, 13);
            this.label9.TabIndex = 70;
            this.label9.Text = "bps";
            // 
            // textBoxABitrate
            // 
            this.textBoxABitrate.Location = new System.Drawing.Point(291, 206);
            this.textBoxABitrate.Name = "textBoxABitrate";
            this.textBoxABitrate.Size = new System.Drawing.Size(63, 20);
            this.textBoxABitrate.TabIndex = 69;
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(361, 138);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(24, 13);
            this.label8.TabIndex = 68;
            this.label8.Text = "bps";
            // 
            // textBoxVBitrate
            // 
            this.textBoxVBitrate.Location = new System.Drawing.Point(291, 135);
            this.textBoxVBitrate.Name = "textBoxVBitrate";
            this.textBoxVBitrate.Size = new System.Drawing.Size(64, 20);
            this.textBoxVBitrate.TabIndex = 67;
            // 
            // labelOutBuffers
            // 
            this.labelOutBuffers.BackColor = System.Drawing.Color.Black;
            this.labelOutBuffers.ForeColor = System.Drawing.Color.Lime;
            this.labelOutBuffers.Location = new System.Drawing.Point(11, 316);
            this.labelOutBuffers.Name = "labelOutBuffers";
            this.labelOutBuffers.Size = new System.Drawing.Size(71, 26);
            this.labelOutBuffers.TabIndex = 66;
            this.labelOutBuffers.Text = "V: --/--/--\r\nA: --/--/--";
            this.labelOutBuffers.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // comboBoxCapAudio
            // 
            this.comboBoxCapAudio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxCapAudio.FormattingEnabled = true;
            this.comboBoxCapAudio.Location = new System.Drawing.Point(77, 206);
            this.comboBoxCapAudio.Name = "comboBoxCapAudio";
            this.comboBoxCapAudio.Size = new System.Drawing.Size(208, 21);
            this.comboBoxCapAudio.TabIndex = 12;
            this.comboBoxCapAudio.SelectedIndexChanged += new System.EventHandler(this.comboBoxCapAudio_SelectedIndexChanged);
            // 
            // comboBoxCapVideo
            // 
            this.comboBoxCapVideo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxCapVideo.FormattingEnabled = true;
            this.comboBoxCapVideo.Location = new System.Drawing.Point(77, 135);
            this.comboBoxCapVideo.Name = "comboBoxCapVideo";
            this.comboBoxCapVideo.Size = new System.Drawing.Size(208, 21);
            this.comboBoxCapVideo.TabIndex = 10;
            this.comboBoxCapVideo.SelectedIndexChanged += new System.EventHandler(this.comboBoxCapVideo_SelectedIndexChanged);
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(3, 66);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(42, 13);
            this.label5.TabIndex = 9;
            this.label5.Text = "Format:";
            // 
            // comboBoxCapFormat
            // 
            this.comboBoxCapFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBoxCapFormat.FormattingEnabled = true;
            this.comboBoxCapFormat.Location = new System.Drawing.Point(77, 62);
            this.comboBoxCapFormat.Name = "comboBoxCapFormat";
            this.comboBoxCapFormat.Size = new System.Drawing.Size(208, 21);
            this.comboBoxCapFormat.TabIndex = 8;
            this.comboBoxCapFormat.SelectedIndexChanged += new System.EventHandler(this.comboBoxCapFormat_SelectedIndexChanged);
            // 
            // checkBoxCapture_w_Preview
            // 
            this.checkBoxCapture_w_Preview.AutoSize = true;
            this.checkBoxCapture_w_Preview.Checked = true;
            this.checkBoxCapture_w_Preview.CheckState = System.Windows.Forms.CheckState.Checked;
            this.checkBoxCapture_w_Preview.Location = new System.Drawing.Point(110, 28);
            this.checkBoxCapture_w_Preview.Name = "checkBoxCapture_w_Preview";
            this.checkBoxCapture_w_Preview.Size = new System.Drawing.Size(64, 17);
            this.checkBoxCapture_w_Preview.TabIndex = 7;
            this.checkBoxCapture_w_Preview.Text = "Preview";
            this.checkBoxCapture_w_Preview.UseVisualStyleBackColor = true;
            // 
            // checkBoxDirect
            // 
            this.checkBoxDirect.AutoSize = true;
            this.checkBoxDirect.Location = new System.Drawing.Point(7, 28);
            this.checkBoxDirect.Name = "checkBoxDirect";
            this.checkBoxDirect.Size = new System.Drawing.Size(97, 17);
            this.checkBoxDirect.TabIndex = 6;
            this.checkBoxDirect.Text = "Direct Connect";
            this.checkBoxDirect.UseVisualStyleBackColor = true;
            // 
            // buttonSwitch
            // 
            this.buttonSwitch.Enabled = false;
            this.buttonSwitch.Location = new System.Drawing.Point(251, 283);
            this.buttonSwitch.Name = "buttonSwitch";
            this.buttonSwitch.Size = new System.Drawing.Size(75, 23);
            this.buttonSwitch.TabIndex = 5;
            this.buttonSwitch.Text = "Switch";
            this.buttonSwitch.UseVisualStyleBackColor = true;
            this.buttonSwitch.Click += new System.EventHandler(this.buttonSwitch_Click);
            // 
            // buttonStop
            // 
            this.buttonStop.Enabled = false;
            this.buttonStop.Location = new System.Drawing.Point(170, 283);
            this.buttonStop.Name = "buttonStop";
            this.buttonStop.Size = new System.Drawing.Size(75, 23);
            this.buttonStop.TabIndex = 4;
            this.buttonStop.Text = "Stop";
            this.buttonStop.UseVisualStyleBackColor = true;
            this.buttonStop.Click += new System.EventHandler(this.buttonStop_Click);
            // 
            // buttonStart
            // 
            this.buttonStart.Location = new System.Drawing.Point(8, 283);
            this.buttonStart.Name = "buttonStart";
            this.buttonStart.Size = new System.Drawing.Size(75, 23);
            this.buttonStart.TabIndex = 3;
            this.buttonStart.Text = "Start";
            this.buttonStart.UseVisualStyleBackColor = true;
            this.buttonStart.Click += new System.EventHandler(this.buttonStart_Click);
            // 
            // buttonProps
            // 
            this.buttonProps.Location = new System.Drawing.Point(358, 109);
            this.buttonProps.Name = "buttonProps";
            this.buttonProps.Size = new System.Drawing.Size(94, 21);
            this.buttonProps.TabIndex = 2;
            this.buttonProps.Text = "Show Props";
            this.buttonProps.UseVisualStyleBackColor = true;
            this.buttonProps.Click += new System.EventHandler(this.buttonProps_Click);
            // 
            // checkBoxAddTime
            // 
            this.checkBoxAddTime.AutoSize = true;
            this.checkBoxAddTime.Location = new System.Drawing.Point(337, 287);
            this.checkBoxAddTime.Name = "checkBoxAddTime";
            this.checkBoxAddTime.Size = new System.Drawing.Size(95, 17);
            this.checkBoxAddTime.TabIndex = 1;
            this.checkBoxAddTime.Text = "Add timestamp";
            this.checkBoxAddTime.UseVisualStyleBackColor = true;
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(3, 3);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(206, 13);
            this.label3.TabIndex = 0;
            this.label3.Text = "MG Capturing (optional, via Capture Pack)";
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Location = new System.Drawing.Point(7, 209);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(71, 13);
            this.label7.TabIndex = 13;
            this.label7.Text = "Audio Codec:";
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new System.Drawing.Point(4, 139);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(71, 13);
            this.label6.TabIndex = 11;
            this.label6.Text = "Video Codec:";
            // 
            // timerCapture
            // 
            this.timerCapture.Tick += new System.EventHandler(this.timerCapture_Tick);
            // 
            // checkBoxLive
            // 
            this.checkBoxLive.AutoSize = true;
            this.checkBoxLive.Location = new System.Drawing.Point(870, 96);
            this.checkBoxLive.Name = "checkBoxLive";
            this.checkBoxLive.Size = new System.Drawing.Size(73, 17);
            this.checkBoxLive.TabIndex = 108;
            this.checkBoxLive.Text = "Live Input";
            this.checkBoxLive.UseVisualStyleBackColor = true;
            this.checkBoxLive.CheckedChanged += new System.EventHandler(this.checkBoxLive_CheckedChanged);
            // 
            // checkBoxVideo
            // 
            this.checkBoxVideo.AutoSize = true;
            this.checkBoxVideo.Checked = true;
            this.checkBoxVideo.CheckState = System.Windows.Forms.CheckState.Checked;
            this.checkBoxVideo.Location = new System.Drawing.Point(268, 490);
            this.checkBoxVideo.Name = "checkBoxVideo";
            this.checkBoxVideo.Size = new System.Drawing.Size(53, 17);
            this.checkBoxVideo.TabIndex = 109;
            this.checkBoxVideo.Text = "Video";
            this.checkBoxVideo.UseVisualStyleBackColor = true;
            this.checkBoxVideo.CheckedChanged += new System.EventHandler(this.checkBoxVideo_CheckedChanged);
            // 
            // openFileConfig
            // 
            this.openFileConfig.DefaultExt = "mgc-cfg";
            this.openFileConfig.FileName = "openFileDialog1";
            this.openFileConfig.Filter = "MG Capture Config Files|*.mgc-cfg;*.xml|All Files|*.*";
            // 
            // saveFileConfig
            // 
            this.saveFileConfig.DefaultExt = "mgc-cfg";
            this.saveFileConfig.Filter = "MG Capture Config Files|*.mgc-cfg;*.xml|All Files|*.*";
            // 
            // buttonPause
            // 
            this.buttonPause.Location = new System.Drawing.Point(89, 283);
            this.buttonPause.Name = "buttonPause";
            this.buttonPause.Size = new System.Drawing.Size(75, 23);
            this.buttonPause.TabIndex = 81;
            this.buttonPause.Text = "Pause";
            this.buttonPause.UseVisualStyleBackColor = true;
            this.buttonPause.Click += new System.EventHandler(this.buttonPause_Click);
            // 
            // Form1
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(970, 523);
            this.Controls.Add(this.checkBoxVideo);
            this.Controls.Add(this.checkBoxLive);
            this.Controls.Add(this.panelMPEG);
            this.Controls.Add(this.comboAudDevice);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.comboVidDevice);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.buttonRefresh);
            this.Controls.Add(this.buttonDisconnect);
            this.Controls.Add(this.buttonConnect);
            this.Controls.Add(this.listSinks);
            this.Controls.Add(this.panelPreview);
            this.Controls.Add(this.checkKeepAspect);
            this.Controls.Add(this.buttonFullScreen);
            this.Controls.Add(this.panelAudio);
            this.Controls.Add(this.label4);
            this.Controls.Add(this.pictureBox1);
            this.MaximizeBox = false;
            this.Name = "Form1";
            this.Text = "Broadcast Automation Platform - MG Capture Demo";
            this.Load += new System.EventHandler(this.Form1_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.Form1_FormClosed);
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
            this.panelAudio.ResumeLayout(false);
            this.panelAudio.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.trackBarAudio)).EndInit();
            this.panelPreview.ResumeLayout(false);
            this.panelMPEG.ResumeLayout(false);
            this.panelMPEG.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        public Form1()
        {
            // Builds the controls and wires every event handler; no media object exists until
            // Form1_Load runs.
            InitializeComponent();

        }

        private void Form1_Load(object sender, System.EventArgs e)
        {
            // The info object is required: if creating it throws, the form closes, because
            // UpdateSinkList below would have nothing to query.
            try
            {
                m_objMGInfo  = new CoMGObjectInfoClass ();
            }
            catch (Exception ex)
            {
                MessageBox.Show("Error create MG Info Object:\n\n" + ex.ToString(), "MGCapture Demo");
                this.Close ();
                return;
            }

            // A failure here shows the error and returns without closing the form, so the sink
            // list, device lists and formats are not filled.
            try
            {
                m_objMGCapture  = new CoMGCaptureClass ();
            }
            catch (Exception ex)
            {
                MessageBox.Show("Error create MG Capture Object:\n\n" + ex.ToString(), "MGCapture Demo");
                return ;
            }

            // The preview object is required as well; a failure closes the form.
            try
            {
                m_objMGPreview = new CoMGPreviewClass();
            }
            catch (Exception ex)
            {
                MessageBox.Show("Error create MG Preview Object:\n\n" + ex.ToString(), "MGCapture Demo");
                this.Close();
                return;
            }

            // Order matters: FillDeviceList and UpdateFormats both call into objects created
            // above, and UpdateFormats also fills the codec and property boxes through
            // UpdateAVCodecs.
            UpdateSinkList();
            FillDeviceList();
            UpdateFormats();
        }
        /// <summary>
        /// Fills both output-device combos from the preview object by index, from 0 to the reported
        /// count minus 1; a throw part way leaves the names added so far.
        /// </summary>
        private void FillDeviceList()
        {
            comboVidDevice.Items.Clear();
            int iCount = 0;
            try
            {
                m_objMGPreview.GetAvailableDeviceCount(
                    out iCount,
                    eMGDeviceType.MGC_DEVTYPE_Video
                    );
                for (int i = 0; i < iCount; ++i)
                {
                    string strDev;
                    m_objMGPreview.GetDeviceName(
                        i,
                        out strDev,
                        eMGDeviceType.MGC_DEVTYPE_Video
                        );
                    comboVidDevice.Items.Add(strDev);
                }
            }
            catch (Exception) { }
            // Selecting the first entry raises comboVidDevice_SelectedIndexChanged, which closes
            // the preview; an empty list leaves no selection, so Connect would throw on
            // SelectedItem.ToString and show its error box.
            if (comboVidDevice.Items.Count > 0)
                comboVidDevice.SelectedIndex = 0;

            // Same pass for audio devices; iCount is reset so a throw before the count is read
            // runs no loop.
            comboAudDevice.Items.Clear();
            iCount = 0;
            try
            {
                m_objMGPreview.GetAvailableDeviceCount(
                    out iCount,
                    eMGDeviceType.MGC_DEVTYPE_Audio
                    );
                for (int i = 0; i < iCount; ++i)
                {
                    string strDev;
                    m_objMGPreview.GetDeviceName(
                        i,
                        out strDev,
                        eMGDeviceType.MGC_DEVTYPE_Audio
                        );
                    comboAudDevice.Items.Add(strDev);
                }
            }
            catch (Exception) { }
            if (comboAudDevice.Items.Count > 0)
                comboAudDevice.SelectedIndex = 0;
        }
        /// <summary>
        /// Rebuilds the sink list with one row per object: name, media type, Local or Remote, and
        /// Running. Any throw shows a message and keeps the rows added so far.
        /// </summary>
        private void UpdateSinkList()
        {
            listSinks.Items.Clear();
            try
            {
                int iCount = 0;
                // The second argument is passed as 0.
                m_objMGInfo.GetObjectsCount(out iCount, 0);
                for (int i = 0; i < iCount; i++)
                {
                    string strName;
                    m_objMGInfo.GetObjectName(i, out strName);
                    string strMT;
                    m_objMGInfo.GetObjectMT(i, out strMT);
                    int iLocal = 0;
                    m_objMGInfo.IsLocalObject(i, out iLocal);
                    int iRunning = 0;
                    m_objMGInfo.IsRunning(i, out iRunning);
                    Object objUnk;
                    m_objMGInfo.GetObject(i, out objUnk);

                    ListViewItem lvi = listSinks.Items.Add(strName);
                    lvi.SubItems.Add(strMT);
                    // Any nonzero IsLocalObject result counts as Local, but only an IsRunning
                    // result of exactly 1 prints Running; any other value leaves the cell empty.
                    lvi.SubItems.Add((iLocal == 0) ? "Remote" : "Local");
                    lvi.SubItems.Add((iRunning == 1) ? "Running" : "");
                    // The object stored in Tag is what Connect later passes to Init or
                    // ConnectToObject, so the row and the object stay paired until the next
                    // refresh.
                    lvi.Tag = objUnk;
                }
            }
            catch (Exception e)
            {
                MessageBox.Show("Error update MG Objects list:\n\n" + e.ToString(), "MGCapture Demo");
            }
            // After the rebuild no row is selected, so this leaves Connect disabled until the user
            // picks a row.
            buttonConnect.Enabled = listSinks.SelectedItems.Count > 0;
        }

        /// <summary>
        /// Attaches the preview and then the capture object to the selected row's object. Each
        /// object in the Empty state is fully set up and initialised; otherwise it is only switched
        /// with ConnectToObject. The two halves have separate try blocks, so a preview failure does
        /// not stop the capture setup.
        /// </summary>
        private void buttonConnect_Click(object sender, System.EventArgs e)
        {
            if (listSinks.SelectedItems.Count == 0)
            {
                return;
            }
            try
            {
                MGCORELib.MGO_INFO MGOInfo;
                // MGCORELib and MGCAPTURELib each define their own MGO_INFO and eMGState, so each
                // object's state is read and compared with its own library's types.
                m_objMGPreview.GetInfo(out MGOInfo);
                if (MGOInfo.eState == MGCORELib.eMGState.MGS_Empty)
                {
                    //
                    // Select inputs
                    //
                    m_objMGPreview.EnableVideo(0, 1);
                    // Video and audio are enabled before Init, with 1 for on, and the other UI
                    // toggles later use the same 0/1 convention.
                    m_objMGPreview.EnableAudio(0, 1);
                    //
                    // Set output window
                    //
                    m_objMGPreview.SetOutputWindow(0,
                                              (int)panelPreview.Handle,
                                              (int)panelPreview.Handle);

                    // Throws if a device combo has no selection; the catch below reports it as an
                    // init error.
                    m_objMGPreview.SetDevice(comboVidDevice.SelectedItem.ToString(),
                                       eMGDeviceType.MGC_DEVTYPE_Video);
                    m_objMGPreview.SetDevice(comboAudDevice.SelectedItem.ToString(),
                                       eMGDeviceType.MGC_DEVTYPE_Audio);

                    m_objMGPreview.Init(listSinks.SelectedItems[0].Tag, "MG Preview");

                    // Live Input picks the argument: checked passes -1, unchecked passes 1.
                    m_objMGPreview.Start((checkBoxLive.Checked) ? -1 : 1); //Start realtime preview

                    buttonDisconnect.Enabled = true;
                }
                else
                {
                    m_objMGPreview.ConnectToObject(listSinks.SelectedItems[0].Tag);
                }

            }
            catch (Exception ex)
            {
                MessageBox.Show("Error init or connect MG Preview object:\n\n" + ex.ToString(), "MGCapture Demo");
            }
            try
            {
                MGCAPTURELib.MGO_INFO MGOInfo;
                m_objMGCapture.GetInfo(out MGOInfo);
                if (MGOInfo.eState == MGCAPTURELib.eMGState.MGS_Empty)
                {
                    // The capture object is initialised with video and audio both passed 0, the
                    // opposite of the preview setup above.
                    m_objMGCapture.EnableVideo(0, 0);
                    m_objMGCapture.EnableAudio(0, 0);
                    m_objMGCapture.Init(listSinks.SelectedItems[0].Tag, "MG Preview");
                    // Codec lists depend on the initialised capture object, so they are refreshed
                    // here; the reconnect path below leaves them unchanged.
                    UpdateAVCodecs();
                }
                else
                {
                    m_objMGCapture.ConnectToObject(listSinks.SelectedItems[0].Tag);
                }

            }
            catch (Exception ex)
            {
                MessageBox.Show("Error connect MG Capture object:\n\n" + ex.ToString(), "MGCapture Demo");
            }
        }

        private void buttonRefresh_Click(object sender, System.EventArgs e)
        {
            UpdateSinkList();
        }

        /// <summary>
        /// Closes preview then capture; if the preview Close throws, the capture object is left
        /// open and the button stays enabled.
        /// </summary>
        private void buttonDisconnect_Click(object sender, System.EventArgs e)
        {
            try
            {
                m_objMGPreview.Close();
                buttonDisconnect.Enabled = false;
                m_objMGCapture.Close();

            }
            catch (Exception) { }
        }

        /// <summary>
        /// Releases both media objects when the window closes; errors are ignored since the form is
        /// going away.
        /// </summary>
        private void Form1_FormClosed(object sender, System.Windows.Forms.FormClosedEventArgs e)
        {
            try
            {
                m_objMGPreview.Close();
                m_objMGCapture.Close();
            }
            catch (Exception) { }
        }

        /// <summary>
        /// Pushes the aspect, audio-enable and volume controls to the preview object in one pass;
        /// the first throwing call skips the rest.
        /// </summary>
        void UpdateProps()
        {
            try
            {
                m_objMGPreview.KeepAspect(0, (checkKeepAspect.Checked) ? 1 : 0);

                m_objMGPreview.EnableAudio(0, (checkBoxAudio.Checked) ? 1 : 0);
                // Maps the track bar onto the range 0.5 to 1.0: value 0 gives 0.5, value 50 of 100
                // gives 0.5 + 0.5 × 0.5 = 0.75, and value 100 gives 1.0.
                double dVol = (double)trackBarAudio.Value / (double)trackBarAudio.Maximum;
                // The same level is set on channels 0 and 1.
                m_objMGPreview.SetAudioVolume(0, 0, 0.5 + 0.5 * dVol);
                m_objMGPreview.SetAudioVolume(0, 1, 0.5 + 0.5 * dVol);

            }
            catch (Exception) { }
        }

        private void checkKeepAspect_CheckedChanged(object sender, EventArgs e)
        {
            UpdateProps();
        }

        private void buttonFullScreen_Click(object sender, EventArgs e)
        {
            try
            {
                // Enters full screen only; leaving it is handled by a mouse press in
                // panelPreview_MouseDown.
                m_objMGPreview.FullScreen(0, 1);
            }
            catch (Exception) { }
        }

        private void checkBoxAudio_CheckedChanged(object sender, EventArgs e)
        {
            UpdateProps();
        }

        /// <summary>
        /// Sets the volume directly instead of through UpdateProps, so the audio-enable and aspect
        /// settings are not re-sent on every scroll step.
        /// </summary>
        private void trackBarAudio_Scroll(object sender, EventArgs e)
        {
            try
            {
                double dVol = (double)trackBarAudio.Value / (double)trackBarAudio.Maximum;
                m_objMGPreview.SetAudioVolume(0, 0, 0.5 + 0.5 * dVol);
                m_objMGPreview.SetAudioVolume(0, 1, 0.5 + 0.5 * dVol);

                // The label shows the track bar fraction, not the level sent: at value 50 the
                // label reads 50% while 0.75 is passed to SetAudioVolume.
                labelAudioVolume.Text = (dVol * 100).ToString("N0") + "%";
            }
            catch (Exception) { }
        }

        /// <summary>
        /// A mouse press on the preview area leaves full screen when the preview reports it is in
        /// full screen; otherwise it does nothing.
        /// </summary>
        private void panelPreview_MouseDown(object sender, MouseEventArgs e)
        {
            try
            {
                int iFull = 0;
                m_objMGPreview.IsFullScreen(0, out iFull);
                if (iFull != 0)
                {
                    //...revert full screen
                    m_objMGPreview.FullScreen(0, (iFull != 0) ? 0 : 1);
                }
            }
            catch (Exception) { }
        }

        /// <summary>
        /// Connect is enabled only while a row is selected, matching the guard at the top of
        /// buttonConnect_Click.
        /// </summary>
        private void listSinks_SelectedIndexChanged(object sender, EventArgs e)
        {
            buttonConnect.Enabled = listSinks.SelectedItems.Count > 0;
        }

        /// <summary>
        /// Changing the output device closes the preview so that the next Connect sees the Empty
        /// state and applies the new device through SetDevice.
        /// </summary>
        private void comboVidDevice_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                m_objMGPreview.Close();
                buttonDisconnect.Enabled = false;
            }
            catch (Exception) { }
        }

        /// <summary>
        /// Same as the video combo: the new audio device only takes effect after the next Connect.
        /// </summary>
        private void comboAudDevice_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                m_objMGPreview.Close();
                buttonDisconnect.Enabled = false;
            }
            catch (Exception) { }
        }

        /// <summary>
        /// Asks for an output file, pushes the bitrates and file name to the capture object, starts
        /// it, and switches the buttons to the capturing state. The dialog filter comes from the
        /// capture object's name and extension; with name "X" and extension ".ts" it becomes
        /// "X|*.ts|All Files|*.*".
        /// </summary>
        private void buttonStart_Click(object sender, EventArgs e)
        {
            try
            {
                string strName;
                m_objMGCapture.GetProperties("name", out strName);
                string strExt;
                m_objMGCapture.GetProperties("file-ext", out strExt);
                saveFileCapture.Filter = strName + "|*" + strExt + "|All Files|*.*";
                saveFileCapture.DefaultExt = strExt;
                if (saveFileCapture.ShowDialog(this) == DialogResult.OK)
                {
                    // With Preview unchecked, the preview is closed before capture starts, so only
                    // the capture object keeps consuming the source.
                    if (!checkBoxCapture_w_Preview.Checked)
                    {
                        //...close preview
                        m_objMGPreview.Close();
                    }
                    // The bitrate boxes are sent as text, so whatever the user typed reaches the
                    // capture object unparsed.
                    m_objMGCapture.SetProperties("video::bitrate", textBoxVBitrate.Text);
                    m_objMGCapture.SetProperties("audio::bitrate", textBoxABitrate.Text);
                    m_objMGCapture.SetFileName(saveFileCapture.FileName,
                        (checkBoxAddTime.Checked) ? 1 : 0);
                    // Direct Connect is passed as 1 or 0; the check box is then locked until Stop
                    // so it cannot change mid-capture.
                    m_objMGCapture.Start(
                        (checkBoxDirect.Checked) ? 1 : 0 //...Direct connection to file sink
                        );
                    // The button and timer changes follow Start, so if Start throws, the catch
                    // only hides the label and the controls stay in their idle state.
                    labelCapture.Visible = true;
                    labelCapture.SendToBack();
                    // Moves labelCapture to the top of panelPreview's z-order, the panel that
                    // receives the preview output.
                    labelCapture.BringToFront();
                    buttonStart.Enabled = false;
                    buttonProps.Enabled = false;
                    buttonStop.Enabled = true;
                    buttonSwitch.Enabled = true;
                    timerCapture.Enabled = true;
                    checkBoxDirect.Enabled = false;
                }
            }
            catch (Exception)
            {
                labelCapture.Visible = false;
            }
        }

        private void buttonStop_Click(object sender, EventArgs e)
        {
            try
            {
                // The timer is stopped first so no tick polls statistics while the capture object
                // is stopping.
                timerCapture.Enabled = false;
                m_objMGCapture.Stop();
                labelCapture.Visible = false;
                buttonStart.Enabled = true;
                buttonProps.Enabled = true;
                buttonStop.Enabled = false;
                buttonSwitch.Enabled = false;
                checkBoxDirect.Enabled = true;

                // Reuses the connect handler so each object either initialises or reconnects to
                // the selected row's object, depending on its state; if no row is selected it
                // returns at once.
                buttonConnect_Click(sender, e);
            }
            catch (Exception) { }
        }

        private void buttonSwitch_Click(object sender, EventArgs e)
        {
            try
            {
                MG_CAPTURE_STAT mgCaptureStat;
                // An empty string is passed as the next file name.
                m_objMGCapture.SwitchToNext("", out mgCaptureStat);
            }
            catch (Exception ex)
            {
                MessageBox.Show("Error switch MG Capture to new file:\n\n" + ex.ToString(), "MGCapture Demo");
            }
        }

        /// <summary>
        /// Runs at the Timer default interval of 100 ms while capturing. Duration and buffer info
        /// are polled in separate try blocks, so a failure in one still updates the other.
        /// </summary>
        private void timerCapture_Tick(object sender, EventArgs e)
        {
            MG_CAPTURE_STAT mgCaptureStat;
            string strName;
            try
            {
                m_objMGCapture.GetStatistics(out mgCaptureStat);
                m_objMGCapture.GetProperties("name", out strName);
                // Each field is padded to two digits: 1 hour, 2 minutes, 3 seconds and 4 frames
                // read "name: 01:02:03:04".
                labelCapture.Text = strName + ": " 
                    + mgCaptureStat.currentDuration.nHours.ToString("00") + ":"
                    + mgCaptureStat.currentDuration.nMinutes.ToString("00") + ":"
                    + mgCaptureStat.currentDuration.nSeconds.ToString("00") + ":"
                    + mgCaptureStat.currentDuration.nFrames.ToString("00");
            }
            catch (Exception) { }

            //Get buffering info
            try
            {
                MG_MLMUX_BUFFERS BufMux;
                MG_MLSOURCE_BUFFERS BufSrc;
                m_objMGCapture.GetBufferingInfo(out BufMux, out BufSrc);
                // Only the source-side counts are shown, as buffered/buffers/used per stream; for
                // example 3, 10 and 5 give "V: 3/10/5".
                labelOutBuffers.Text = "V: " + BufSrc.nVideoBuffered + "/" + BufSrc.nVideoBuffers + "/"
                    + BufSrc.nVideoBuffersUsed + "\r\n"
                    + "A: " + BufSrc.nAudioBuffered + "/" + BufSrc.nAudioBuffers + "/"
                    + BufSrc.nAudioBuffersUsed + "\r\n";
            }
            catch (Exception)
            {
                // On failure the label returns to the same placeholder the designer sets.
                labelOutBuffers.Text = "V: --/--/--\r\nA: --/--/--";
            }
        }

        private void checkBoxVideo_CheckedChanged(object sender, EventArgs e)
        {
            try
            {
                m_objMGPreview.EnableVideo(0, (checkBoxVideo.Checked) ? 1 : 0);
            }
            catch (Exception) { }
        }


        /// <summary>
        /// Toggling Live Input closes the preview and reconnects, so Start is called again with the
        /// new -1 or 1 argument.
        /// </summary>
        private void checkBoxLive_CheckedChanged(object sender, EventArgs e)
        {
            try
            {
                m_objMGPreview.Close();
                buttonConnect_Click(sender, e);
            }
            catch (Exception) { }
        }

        /// <summary>
        /// Refills the format combo from the capture object and selects its current format. If that
        /// name is not in the list, the name is only shown as text. Codec lists are then refreshed
        /// to match.
        /// </summary>
        void UpdateFormats()
        {
            try
            {
                comboBoxCapFormat.Items.Clear();
                int iCount = 0;
                string strValue = "";
                string strExt = "";
                m_objMGCapture.FileFormatGetCount(out iCount);
                for (int i = 0; i < iCount; i++)
                {
                    m_objMGCapture.FileFormatGetName(i, out strValue, out strExt);
                    comboBoxCapFormat.Items.Add(strValue);
                }
                // Set after the list is filled and before the selection changes, so
                // comboBoxCapFormat_SelectedIndexChanged skips FileFormatSet; it still calls
                // UpdateAVCodecs, which runs again below.
                m_bUpdateNow = true;
                m_objMGCapture.FileFormatGet(out strValue);
                int iFF = comboBoxCapFormat.FindStringExact(strValue);
                if (iFF >= 0) comboBoxCapFormat.SelectedIndex = iFF;
                else comboBoxCapFormat.Text = strValue;
                UpdateAVCodecs();
            }
            catch (Exception) { }
            // Cleared outside the try, so an exception cannot leave the handlers blocked.
            m_bUpdateNow = false;
        }

        /// <summary>
        /// Refills the audio and then video codec combos for the current format and selects the
        /// codecs the capture object reports. It always ends by reloading the property boxes, even
        /// after a throw.
        /// </summary>
        void UpdateAVCodecs()
        {
            try
            {
                int iCount = 0;
                // Blocks write-back from the codec combo handlers, which still run
                // UpdateCodecProps when the selection is set below.
                m_bUpdateNow = true;
                string strValue = "";
                comboBoxCapAudio.Items.Clear();
                m_objMGCapture.AudioCodecGetCount(out iCount);
                int i;
                for (i = 0; i < iCount; i++)
                {
                    m_objMGCapture.AudioCodecGetName(i, out strValue);
                    comboBoxCapAudio.Items.Add(strValue);
                }
                m_objMGCapture.AudioCodecGet(out strValue);
                int iFF = comboBoxCapAudio.FindStringExact(strValue);
                if (iFF >= 0) comboBoxCapAudio.SelectedIndex = iFF;
                else comboBoxCapAudio.Text = strValue;

                comboBoxCapVideo.Items.Clear();
                m_objMGCapture.VideoCodecGetCount(out iCount);
                for (i = 0; i < iCount; i++)
                {
                    m_objMGCapture.VideoCodecGetName(i, out strValue);
                    comboBoxCapVideo.Items.Add(strValue);
                }
                m_objMGCapture.VideoCodecGet(out strValue);
                iFF = comboBoxCapVideo.FindStringExact(strValue);
                if (iFF >= 0) comboBoxCapVideo.SelectedIndex = iFF;
                else comboBoxCapVideo.Text = strValue;
            }
            catch (Exception) { }
            UpdateCodecProps();
            m_bUpdateNow = false;
        }

        /// <summary>
        /// Reloads the general, video and audio property texts and the two bitrate boxes from the
        /// capture object. Each bitrate is read in its own try, so a codec without a bitrate clears
        /// and disables just that box.
        /// </summary>
        void UpdateCodecProps()
        {
            string strValue;
            try
            {
                m_objMGCapture.GetProperties("", out strValue);
                textBoxProps.Text = strValue;
                m_objMGCapture.GetProperties("video", out strValue);
                textBoxVProps.Text = strValue;
                m_objMGCapture.GetProperties("audio", out strValue);
                textBoxAProps.Text = strValue;
            }
            catch (Exception) { }

            try
            {
                m_objMGCapture.GetProperties("video::bitrate", out strValue);
                textBoxVBitrate.Text = strValue;
                textBoxVBitrate.Enabled = true;
            }
            catch (Exception)
            {
                textBoxVBitrate.Text = "";
                textBoxVBitrate.Enabled = false;
            }

            try
            {
                m_objMGCapture.GetProperties("audio::bitrate", out strValue);
                textBoxABitrate.Text = strValue;
                textBoxABitrate.Enabled = true;
            }
            catch (Exception)
            {
                textBoxABitrate.Text = "";
                textBoxABitrate.Enabled = false;
            }
        }

        /// <summary>
        /// Only a change made while the combo has focus and no refill is running is sent to the
        /// capture object; the codec lists are refreshed either way. If the object rejects the
        /// format, everything is reloaded from it so the combo shows the object's actual format.
        /// </summary>
        private void comboBoxCapFormat_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                if (comboBoxCapFormat.Focused && !m_bUpdateNow)
                    m_objMGCapture.FileFormatSet(comboBoxCapFormat.SelectedItem.ToString());
                UpdateAVCodecs();
            }
            catch (Exception)
            {
                UpdateFormats();
            }
        }

        /// <summary>
        /// A rejected video codec triggers a full codec reload, which resets the combo to the codec
        /// the capture object reports.
        /// </summary>
        private void comboBoxCapVideo_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                if (comboBoxCapVideo.Focused && !m_bUpdateNow)
                    m_objMGCapture.VideoCodecSet(comboBoxCapVideo.SelectedItem.ToString());
                UpdateCodecProps();
            }
            catch (Exception)
            {
                UpdateAVCodecs();
            }
        }

        /// <summary>
        /// Same pattern as the video codec combo, for audio.
        /// </summary>
        private void comboBoxCapAudio_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                if (comboBoxCapAudio.Focused && !m_bUpdateNow)
                    m_objMGCapture.AudioCodecSet(comboBoxCapAudio.SelectedItem.ToString());
                UpdateCodecProps();
            }
            catch (Exception)
            {
                UpdateAVCodecs();
            }
        }

        /// <summary>
        /// The empty path sends the whole text box to the capture object's top-level properties;
        /// the reload afterwards shows what it accepted, even when SetProperties throws.
        /// </summary>
        private void buttonSetProps_Click(object sender, EventArgs e)
        {
            try
            {
                m_objMGCapture.SetProperties("", textBoxProps.Text);
            }
            catch (Exception) { }
            UpdateCodecProps();
        }

        /// <summary>
        /// Sends the video property text, then reloads all property boxes from the object.
        /// </summary>
        private void buttonVSet_Click(object sender, EventArgs e)
        {
            try
            {
                m_objMGCapture.SetProperties("video", textBoxVProps.Text);
            }
            catch (Exception) { }
            UpdateCodecProps();
        }

        /// <summary>
        /// Sends the audio property text, then reloads all property boxes from the object.
        /// </summary>
        private void buttonASet_Click(object sender, EventArgs e)
        {
            try
            {
                m_objMGCapture.SetProperties("audio", textBoxAProps.Text);
            }
            catch (Exception) { }
            UpdateCodecProps();
        }

        /// <summary>
        /// The capture page can change the format, so the full format, codec and property chain is
        /// reloaded after it closes.
        /// </summary>
        private void buttonProps_Click(object sender, EventArgs e)
        {
            try
            {
                m_objMGCapture.ShowPropertiesPage(eMGC_Type.MGC_Capture, (int)this.Handle, 0);
                UpdateFormats();
            }
            catch (Exception) { }
        }

        /// <summary>
        /// The video and audio pages reload only the property boxes, leaving the format and codec
        /// combos as they were.
        /// </summary>
        private void buttonVProps_Click(object sender, EventArgs e)
        {
            try
            {
                m_objMGCapture.ShowPropertiesPage(eMGC_Type.MGC_Video, (int)this.Handle, 0);
                UpdateCodecProps();
            }
            catch (Exception) { }
        }

        private void buttonAProps_Click(object sender, EventArgs e)
        {
            try
            {
                m_objMGCapture.ShowPropertiesPage(eMGC_Type.MGC_Audio, (int)this.Handle, 0);
                UpdateCodecProps();
            }
            catch (Exception) { }
        }

        /// <summary>
        /// A loaded configuration may change format, codecs and properties, so the whole chain is
        /// refreshed; load errors are ignored and leave the controls as they were.
        /// </summary>
        private void buttonLoad_Click(object sender, EventArgs e)
        {
            if (openFileConfig.ShowDialog(this) == DialogResult.OK)
            {
                try
                {
                    m_objMGCapture.LoadFromXML(openFileConfig.FileName, 0);
                    UpdateFormats();
                }
                catch (Exception) { }
            }
        }

        /// <summary>
        /// Writes the capture object's current configuration to the chosen file; unlike Load, a
        /// failure here is reported.
        /// </summary>
        private void buttonSave_Click(object sender, EventArgs e)
        {
            if (saveFileConfig.ShowDialog(this) == DialogResult.OK)
            {
                try
                {
                    m_objMGCapture.SaveToXMLFile(saveFileConfig.FileName, 0);
                }
                catch (Exception ex)
                {
                    MessageBox.Show("Error save MG Capture config:\n\n" + ex.ToString(), "MGCapture Demo");
                }
            }
        }

        /// <summary>
        /// After Pause, the button text is set from the state read back from the capture object
        /// rather than flipped locally: Continue when it reports Paused, Pause otherwise.
        /// </summary>
        private void buttonPause_Click(object sender, EventArgs e)
        {
            try
            {
                m_objMGCapture.Pause();
                MGCAPTURELib.MGO_INFO MGOInfo;
                m_objMGCapture.GetInfo(out MGOInfo);
                if (MGOInfo.eState == MGCAPTURELib.eMGState.MGS_Paused)
                {
                    buttonPause.Text = "Continue";
                }
                else
                {
                    buttonPause.Text = "Pause";
                }
            }
            catch (Exception) { }
        }
    }
}
