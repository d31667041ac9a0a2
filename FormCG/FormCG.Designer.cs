partial class FormCG
{
    private System.ComponentModel.IContainer components = null;

    protected override void Dispose(bool disposing)
    {
        if (disposing && (components != null))
        {
            components.Dispose();
        }
        base.Dispose(disposing);
    }

    private void InitializeComponent()
    {
        this.listViewCompositions = new System.Windows.Forms.ListView();
        this.columnHeaderName = new System.Windows.Forms.ColumnHeader();
        this.columnHeaderDescription = new System.Windows.Forms.ColumnHeader();
        this.labelCount = new System.Windows.Forms.Label();
        this.buttonClose = new System.Windows.Forms.Button();
        this.SuspendLayout();
        // 
        // listViewCompositions
        // 
        this.listViewCompositions.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
        this.columnHeaderName,
        this.columnHeaderDescription});
        this.listViewCompositions.FullRowSelect = true;
        this.listViewCompositions.HideSelection = false;
        this.listViewCompositions.Location = new System.Drawing.Point(8, 8);
        this.listViewCompositions.MultiSelect = false;
        this.listViewCompositions.Name = "listViewCompositions";
        this.listViewCompositions.Size = new System.Drawing.Size(336, 192);
        this.listViewCompositions.TabIndex = 0;
        this.listViewCompositions.UseCompatibleStateImageBehavior = false;
        this.listViewCompositions.View = System.Windows.Forms.View.Details;
        // 
        // columnHeaderName
        // 
        this.columnHeaderName.Text = "Composition";
        this.columnHeaderName.Width = 120;
        // 
        // columnHeaderDescription
        // 
        this.columnHeaderDescription.Text = "Description";
        this.columnHeaderDescription.Width = 200;
        // 
        // labelCount
        // 
        this.labelCount.Location = new System.Drawing.Point(8, 208);
        this.labelCount.Name = "labelCount";
        this.labelCount.Size = new System.Drawing.Size(240, 16);
        this.labelCount.TabIndex = 1;
        this.labelCount.Text = "Loaded compositions: 0";
        // 
        // buttonClose
        // 
        this.buttonClose.Location = new System.Drawing.Point(264, 204);
        this.buttonClose.Name = "buttonClose";
        this.buttonClose.Size = new System.Drawing.Size(80, 24);
        this.buttonClose.TabIndex = 2;
        this.buttonClose.Text = "Close";
        this.buttonClose.Click += new System.EventHandler(this.buttonClose_Click);
        // 
        // FormCG
        // 
        this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
        this.ClientSize = new System.Drawing.Size(352, 236);
        this.Controls.Add(this.buttonClose);
        this.Controls.Add(this.labelCount);
        this.Controls.Add(this.listViewCompositions);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
        this.Name = "FormCG";
        this.ShowInTaskbar = false;
        this.Text = "CG Compositions";
        this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.FormCG_FormClosing);
        this.ResumeLayout(false);
    }

    private System.Windows.Forms.ListView listViewCompositions;
    private System.Windows.Forms.ColumnHeader columnHeaderName;
    private System.Windows.Forms.ColumnHeader columnHeaderDescription;
    private System.Windows.Forms.Label labelCount;
    private System.Windows.Forms.Button buttonClose;
}
