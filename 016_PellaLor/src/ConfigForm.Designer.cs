namespace PellaLor
{
    partial class ConfigForm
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
            this.components = new System.ComponentModel.Container();
            this.tabMain = new System.Windows.Forms.TabControl();
            this.tabServers = new System.Windows.Forms.TabPage();
            this.dgServers = new System.Windows.Forms.DataGridView();
            this.bsServers = new System.Windows.Forms.BindingSource(this.components);
            this.pnlServerButtons = new System.Windows.Forms.FlowLayoutPanel();
            this.btnAddLocal = new System.Windows.Forms.Button();
            this.btnRemoveAll = new System.Windows.Forms.Button();
            this.tabSettings = new System.Windows.Forms.TabPage();
            this.pgSettings = new System.Windows.Forms.PropertyGrid();
            this.pnlButtons = new System.Windows.Forms.FlowLayoutPanel();
            this.btnClose = new System.Windows.Forms.Button();
            this.btnSave = new System.Windows.Forms.Button();
            this.lblStatus = new System.Windows.Forms.Label();
            this.tabMain.SuspendLayout();
            this.tabServers.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgServers)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.bsServers)).BeginInit();
            this.pnlServerButtons.SuspendLayout();
            this.tabSettings.SuspendLayout();
            this.pnlButtons.SuspendLayout();
            this.SuspendLayout();
            // 
            // tabMain
            // 
            this.tabMain.Controls.Add(this.tabServers);
            this.tabMain.Controls.Add(this.tabSettings);
            this.tabMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tabMain.Name = "tabMain";
            // 
            // tabServers
            // 
            this.tabServers.Controls.Add(this.dgServers);
            this.tabServers.Controls.Add(this.pnlServerButtons);
            this.tabServers.Name = "tabServers";
            this.tabServers.Text = "Server RDP";
            // 
            // dgServers
            // 
            this.dgServers.AutoGenerateColumns = true;
            this.dgServers.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.dgServers.DataSource = this.bsServers;
            this.dgServers.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dgServers.Name = "dgServers";
            // 
            // pnlServerButtons
            // 
            this.pnlServerButtons.Controls.Add(this.btnAddLocal);
            this.pnlServerButtons.Controls.Add(this.btnRemoveAll);
            this.pnlServerButtons.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.pnlServerButtons.Height = 36;
            this.pnlServerButtons.Name = "pnlServerButtons";
            // 
            // btnAddLocal
            // 
            this.btnAddLocal.AutoSize = true;
            this.btnAddLocal.Name = "btnAddLocal";
            this.btnAddLocal.Text = "Aggiungi questo server";
            this.btnAddLocal.Click += new System.EventHandler(this.btnAddLocal_Click);
            // 
            // btnRemoveAll
            // 
            this.btnRemoveAll.AutoSize = true;
            this.btnRemoveAll.Name = "btnRemoveAll";
            this.btnRemoveAll.Text = "Rimuovi tutti";
            this.btnRemoveAll.Click += new System.EventHandler(this.btnRemoveAll_Click);
            // 
            // tabSettings
            // 
            this.tabSettings.Controls.Add(this.pgSettings);
            this.tabSettings.Name = "tabSettings";
            this.tabSettings.Text = "Dispatcher";
            // 
            // pgSettings
            // 
            this.pgSettings.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pgSettings.Name = "pgSettings";
            // 
            // pnlButtons
            // 
            this.pnlButtons.Controls.Add(this.btnClose);
            this.pnlButtons.Controls.Add(this.btnSave);
            this.pnlButtons.Controls.Add(this.lblStatus);
            this.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.pnlButtons.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft;
            this.pnlButtons.Height = 36;
            this.pnlButtons.Name = "pnlButtons";
            // 
            // btnClose
            // 
            this.btnClose.Name = "btnClose";
            this.btnClose.Text = "Chiudi";
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // btnSave
            // 
            this.btnSave.Name = "btnSave";
            this.btnSave.Text = "Salva";
            this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
            // 
            // lblStatus
            // 
            this.lblStatus.AutoSize = true;
            this.lblStatus.Name = "lblStatus";
            this.lblStatus.Padding = new System.Windows.Forms.Padding(0, 6, 0, 0);
            // 
            // ConfigForm
            // 
            this.ClientSize = new System.Drawing.Size(720, 460);
            this.Controls.Add(this.tabMain);
            this.Controls.Add(this.pnlButtons);
            this.Name = "ConfigForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Configurazione Dispatcher";
            this.tabMain.ResumeLayout(false);
            this.tabServers.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgServers)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.bsServers)).EndInit();
            this.pnlServerButtons.ResumeLayout(false);
            this.pnlServerButtons.PerformLayout();
            this.tabSettings.ResumeLayout(false);
            this.pnlButtons.ResumeLayout(false);
            this.pnlButtons.PerformLayout();
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.TabControl tabMain;
        private System.Windows.Forms.TabPage tabServers;
        private System.Windows.Forms.DataGridView dgServers;
        private System.Windows.Forms.BindingSource bsServers;
        private System.Windows.Forms.FlowLayoutPanel pnlServerButtons;
        private System.Windows.Forms.Button btnAddLocal;
        private System.Windows.Forms.Button btnRemoveAll;
        private System.Windows.Forms.TabPage tabSettings;
        private System.Windows.Forms.PropertyGrid pgSettings;
        private System.Windows.Forms.FlowLayoutPanel pnlButtons;
        private System.Windows.Forms.Button btnClose;
        private System.Windows.Forms.Button btnSave;
        private System.Windows.Forms.Label lblStatus;
    }
}
