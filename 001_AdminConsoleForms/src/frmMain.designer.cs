using AdminConsole.UI;

namespace AdminConsole.Forms
{
    partial class frmMain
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmMain));
            this.lblServer = new System.Windows.Forms.Label();
            this.cmdConnect = new System.Windows.Forms.Button();
            this.treeView1 = new System.Windows.Forms.TreeView();
            this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.toolStripMenuItem1 = new System.Windows.Forms.ToolStripMenuItem();
            this.tUpd = new System.Windows.Forms.Timer(this.components);
            this.mnuServer = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.mnuServerConfig = new System.Windows.Forms.ToolStripMenuItem();
            this.logViewerToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.cmbServer = new System.Windows.Forms.ComboBox();
            this.keyboard1 = new keyboard();
            this.contextMenuStrip1.SuspendLayout();
            this.mnuServer.SuspendLayout();
            this.SuspendLayout();
            // 
            // lblServer
            // 
            this.lblServer.AutoSize = true;
            this.lblServer.Location = new System.Drawing.Point(11, 18);
            this.lblServer.Name = "lblServer";
            this.lblServer.Size = new System.Drawing.Size(41, 13);
            this.lblServer.TabIndex = 0;
            this.lblServer.Text = "Server:";
            // 
            // cmdConnect
            // 
            this.cmdConnect.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White;
            this.cmdConnect.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.cmdConnect.Location = new System.Drawing.Point(315, 15);
            this.cmdConnect.Name = "cmdConnect";
            this.cmdConnect.Size = new System.Drawing.Size(48, 23);
            this.cmdConnect.TabIndex = 1;
            this.cmdConnect.Text = "Go";
            this.cmdConnect.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.cmdConnect.UseVisualStyleBackColor = true;
            this.cmdConnect.Click += new System.EventHandler(this.cmdConnect_Click);
            // 
            // treeView1
            // 
            this.treeView1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.treeView1.Location = new System.Drawing.Point(12, 106);
            this.treeView1.Name = "treeView1";
            this.treeView1.Size = new System.Drawing.Size(356, 417);
            this.treeView1.TabIndex = 2;
            this.treeView1.AfterSelect += new System.Windows.Forms.TreeViewEventHandler(this.treeView1_AfterSelect);
            // 
            // contextMenuStrip1
            // 
            this.contextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripMenuItem1});
            this.contextMenuStrip1.Name = "contextMenuStrip1";
            this.contextMenuStrip1.Size = new System.Drawing.Size(124, 26);
            // 
            // toolStripMenuItem1
            // 
            this.toolStripMenuItem1.Name = "toolStripMenuItem1";
            this.toolStripMenuItem1.Size = new System.Drawing.Size(123, 22);
            this.toolStripMenuItem1.Text = "Open RDP";
            this.toolStripMenuItem1.Click += new System.EventHandler(this.toolStripMenuItem1_Click);
            // 
            // tUpd
            // 
            this.tUpd.Interval = 5000;
            this.tUpd.Tick += new System.EventHandler(this.tUpd_Tick);
            // 
            // mnuServer
            // 
            this.mnuServer.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.mnuServerConfig,
            this.logViewerToolStripMenuItem});
            this.mnuServer.Name = "contextMenuStrip1";
            this.mnuServer.Size = new System.Drawing.Size(140, 48);
            // 
            // mnuServerConfig
            // 
            this.mnuServerConfig.Name = "mnuServerConfig";
            this.mnuServerConfig.Size = new System.Drawing.Size(139, 22);
            this.mnuServerConfig.Text = "Configuration";
            this.mnuServerConfig.Click += new System.EventHandler(this.mnuServerConfig_Click);
            // 
            // logViewerToolStripMenuItem
            // 
            this.logViewerToolStripMenuItem.Name = "logViewerToolStripMenuItem";
            this.logViewerToolStripMenuItem.Size = new System.Drawing.Size(139, 22);
            this.logViewerToolStripMenuItem.Text = "Log Viewer";
            this.logViewerToolStripMenuItem.Click += new System.EventHandler(this.logViewerToolStripMenuItem_Click);
            // 
            // cmbServer
            // 
            this.cmbServer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbServer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems;
            this.cmbServer.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.cmbServer.FormattingEnabled = true;
            this.cmbServer.Location = new System.Drawing.Point(53, 15);
            this.cmbServer.Name = "cmbServer";
            this.cmbServer.Size = new System.Drawing.Size(247, 21);
            this.cmbServer.TabIndex = 0;
            // 
            // keyboard1
            // 
            this.keyboard1.Location = new System.Drawing.Point(12, 46);
            this.keyboard1.Name = "keyboard1";
            this.keyboard1.Size = new System.Drawing.Size(356, 54);
            this.keyboard1.TabIndex = 3;
            this.keyboard1.FindLetter += new FindLetteraEventHandler(this.keyboard1_FindLetter);
            // 
            // frmMain
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(380, 535);
            this.Controls.Add(this.keyboard1);
            this.Controls.Add(this.cmbServer);
            this.Controls.Add(this.treeView1);
            this.Controls.Add(this.cmdConnect);
            this.Controls.Add(this.lblServer);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmMain";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "Admin Console";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmMain_FormClosing);
            this.Load += new System.EventHandler(this.frmMain_Load);
            this.contextMenuStrip1.ResumeLayout(false);
            this.mnuServer.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Label lblServer;
        private System.Windows.Forms.Button cmdConnect;
        private System.Windows.Forms.TreeView treeView1;
        private System.Windows.Forms.ContextMenuStrip contextMenuStrip1;
        private System.Windows.Forms.ToolStripMenuItem toolStripMenuItem1;
        private System.Windows.Forms.Timer tUpd;
        private System.Windows.Forms.ContextMenuStrip mnuServer;
        private System.Windows.Forms.ToolStripMenuItem mnuServerConfig;
        private System.Windows.Forms.ComboBox cmbServer;
        private System.Windows.Forms.ToolStripMenuItem logViewerToolStripMenuItem;
        private keyboard keyboard1;


    }
}
