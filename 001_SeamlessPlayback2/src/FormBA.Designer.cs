using System.Windows.Forms;
using System.Drawing;

namespace SeamlessPlayback2
{
    public partial class FormBA
    {
        #region Windows Form Designer generated code

        private System.Windows.Forms.DataGridView dataGridCGProps;
        private System.Windows.Forms.DataGridView dataGridBreacs;
        private System.Windows.Forms.Button buttonSetBreacksSch;
        private System.Windows.Forms.Button buttonSetCGProps;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Label labelCaption;
        private System.Windows.Forms.Timer timerStart;
        private System.Windows.Forms.SplitContainer splitContainer1;
        private DataGridViewTextBoxColumn cgnameitem;
        private DataGridViewTextBoxColumn cgvalue;
        private DataGridViewTextBoxColumn cgtimein;
        private DataGridViewTextBoxColumn cgtimeshow;
        private DataGridViewTextBoxColumn cgtimeramp;
        private DataGridViewTextBoxColumn cgshow;
        private DataGridViewTextBoxColumn cgitem;
        private DataGridViewTextBoxColumn cgblock;
        private DataGridViewTextBoxColumn cgcomposition;
        private DataGridViewTextBoxColumn cgmap;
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

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.dataGridCGProps = new System.Windows.Forms.DataGridView();
            this.dataGridBreacs = new System.Windows.Forms.DataGridView();
            this.buttonSetBreacksSch = new System.Windows.Forms.Button();
            this.buttonSetCGProps = new System.Windows.Forms.Button();
            this.label4 = new System.Windows.Forms.Label();
            this.labelCaption = new System.Windows.Forms.Label();
            this.timerStart = new System.Windows.Forms.Timer(this.components);
            this.splitContainer1 = new System.Windows.Forms.SplitContainer();
            this.cgnameitem = new DataGridViewTextBoxColumn();
            this.cgvalue = new DataGridViewTextBoxColumn();
            this.cgtimein = new DataGridViewTextBoxColumn();
            this.cgtimeshow = new DataGridViewTextBoxColumn();
            this.cgtimeramp = new DataGridViewTextBoxColumn();
            this.cgshow = new DataGridViewTextBoxColumn();
            this.cgitem = new DataGridViewTextBoxColumn();
            this.cgblock = new DataGridViewTextBoxColumn();
            this.cgcomposition = new DataGridViewTextBoxColumn();
            this.cgmap = new DataGridViewTextBoxColumn();

            ((System.ComponentModel.ISupportInitialize)(this.dataGridCGProps)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dataGridBreacs)).BeginInit();
            this.splitContainer1.Panel1.SuspendLayout();
            this.splitContainer1.Panel2.SuspendLayout();
            this.splitContainer1.SuspendLayout();
            this.SuspendLayout();
            // 
            // dataGridCGProps
            // 
            this.dataGridCGProps.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.dataGridCGProps.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.dataGridCGProps.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dataGridCGProps.Columns.AddRange(new DataGridViewColumn[] { this.cgnameitem,this.cgvalue,this.cgtimein,this.cgtimeshow,this.cgtimeramp,this.cgshow,this.cgitem,this.cgblock,this.cgcomposition,this.cgmap});
            this.dataGridCGProps.Location = new System.Drawing.Point(6, 16);
            this.dataGridCGProps.Name = "dataGridCGProps";
            this.dataGridCGProps.RowTemplate.Height = 18;
            this.dataGridCGProps.Size = new System.Drawing.Size(584, 152);
            this.dataGridCGProps.TabIndex = 2;
            // 
            // dataGridBreacs
            // 
            this.dataGridBreacs.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.dataGridBreacs.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.dataGridBreacs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dataGridBreacs.Location = new System.Drawing.Point(6, 16);
            this.dataGridBreacs.Name = "dataGridBreacs";
            this.dataGridBreacs.RowTemplate.Height = 18;
            this.dataGridBreacs.Size = new System.Drawing.Size(584, 155);
            this.dataGridBreacs.TabIndex = 3;
            // 
            // buttonSetBreacksSch
            // 
            this.buttonSetBreacksSch.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.buttonSetBreacksSch.Location = new System.Drawing.Point(470, 177);
            this.buttonSetBreacksSch.Name = "buttonSetBreacksSch";
            this.buttonSetBreacksSch.Size = new System.Drawing.Size(120, 23);
            this.buttonSetBreacksSch.TabIndex = 4;
            this.buttonSetBreacksSch.Text = "Update breaks";
            this.buttonSetBreacksSch.UseVisualStyleBackColor = true;
            this.buttonSetBreacksSch.Click += new System.EventHandler(this.buttonSetBreacksSch_Click);
            // 
            // buttonSetCGProps
            // 
            this.buttonSetCGProps.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.buttonSetCGProps.Location = new System.Drawing.Point(470, 174);
            this.buttonSetCGProps.Name = "buttonSetCGProps";
            this.buttonSetCGProps.Size = new System.Drawing.Size(120, 23);
            this.buttonSetCGProps.TabIndex = 5;
            this.buttonSetCGProps.Text = "Update CG props";
            this.buttonSetCGProps.UseVisualStyleBackColor = true;
            this.buttonSetCGProps.Click += new System.EventHandler(this.buttonSetCGProps_Click);
            // 
            // label4
            // 
            this.label4.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(3, 0);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(240, 13);
            this.label4.TabIndex = 7;
            this.label4.Text = "CG Automation (Broadcast Automation SDK Only)";
            // 
            // labelCaption
            // 
            this.labelCaption.AutoSize = true;
            this.labelCaption.Location = new System.Drawing.Point(3, 0);
            this.labelCaption.Name = "labelCaption";
            this.labelCaption.Size = new System.Drawing.Size(90, 13);
            this.labelCaption.TabIndex = 8;
            this.labelCaption.Text = "Breaks/Schedule";
            // 
            // timerStart
            // 
            this.timerStart.Interval = 5000;
            // 
            // splitContainer1
            // 
            this.splitContainer1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.splitContainer1.Location = new System.Drawing.Point(2, 2);
            this.splitContainer1.Name = "splitContainer1";
            this.splitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // splitContainer1.Panel1
            // 
            this.splitContainer1.Panel1.Controls.Add(this.dataGridBreacs);
            this.splitContainer1.Panel1.Controls.Add(this.labelCaption);
            this.splitContainer1.Panel1.Controls.Add(this.buttonSetBreacksSch);
            // 
            // splitContainer1.Panel2
            // 
            this.splitContainer1.Panel2.Controls.Add(this.label4);
            this.splitContainer1.Panel2.Controls.Add(this.buttonSetCGProps);
            this.splitContainer1.Panel2.Controls.Add(this.dataGridCGProps);
            this.splitContainer1.Size = new System.Drawing.Size(593, 407);
            this.splitContainer1.SplitterDistance = 203;
            this.splitContainer1.TabIndex = 9;
            // 
            // cgnameitem
            // 
            this.cgnameitem.HeaderText = "name (cg-item)";
            this.cgnameitem.Name = "cgnameitem";
            this.cgnameitem.Width = 110;
            // 
            // cgvalue
            // 
            this.cgvalue.HeaderText = "value (text/path)";
            this.cgvalue.Name = "cgvalue";
            this.cgvalue.Width = 110;
            // 
            // cgtimein
            // 
            this.cgtimein.HeaderText = "cg-time-in";
            this.cgtimein.Name = "cgtimein";
            this.cgtimein.Width = 60;
            // 
            // cgtimeshow
            // 
            this.cgtimeshow.HeaderText = "cg-time-show";
            this.cgtimeshow.Name = "cgtimeshow";
            this.cgtimeshow.Width = 70;
            // 
            // cgtimeramp
            // 
            this.cgtimeramp.HeaderText = "cg-time-ramp";
            this.cgtimeramp.Name = "cgtimeramp";
            this.cgtimeramp.Width = 70;
            // 
            // cgshow
            // 
            this.cgshow.HeaderText = "cg-show";
            this.cgshow.Name = "cgshow";
            this.cgshow.Width = 60;
            // 
            // cgitem
            // 
            this.cgitem.HeaderText = "cg-item";
            this.cgitem.Name = "cgitem";
            this.cgitem.Width = 60;
            // 
            // cgblock
            // 
            this.cgblock.HeaderText = "cg-block";
            this.cgblock.Name = "cgblock";
            this.cgblock.Width = 60;
            // 
            // cgcomposition
            // 
            this.cgcomposition.HeaderText = "cg-composition";
            this.cgcomposition.Name = "cgcomposition";
            this.cgcomposition.Width = 110;
            // 
            // cgmap
            // 
            this.cgmap.HeaderText = "cg-map";
            this.cgmap.Name = "cgmap";
            this.cgmap.Width = 60;
            // 
            // FormBA
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(222)))), ((int)(((byte)(232)))), ((int)(((byte)(254)))));
            this.ClientSize = new System.Drawing.Size(598, 410);
            this.Controls.Add(this.splitContainer1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow;
            this.MinimumSize = new System.Drawing.Size(614, 444);
            this.Name = "FormBA";
            this.Text = "BroadcastAutomation";
            this.Load += new System.EventHandler(this.BroadcastAutomation_Load);
            this.Shown += new System.EventHandler(this.BroadcastAutomation_Shown);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.BroadcastAutomation_FormClosing);

            ((System.ComponentModel.ISupportInitialize)(this.dataGridCGProps)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dataGridBreacs)).EndInit();
            this.splitContainer1.Panel1.ResumeLayout(false);
            this.splitContainer1.Panel1.PerformLayout();
            this.splitContainer1.Panel2.ResumeLayout(false);
            this.splitContainer1.Panel2.PerformLayout();
            this.splitContainer1.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        #endregion
    }
}
