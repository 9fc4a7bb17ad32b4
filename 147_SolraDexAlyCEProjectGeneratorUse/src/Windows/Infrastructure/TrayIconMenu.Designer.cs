namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Windows.Infrastructure
{
    using System;
    using System.Windows.Forms;
    using System.ComponentModel;
    using Commands.Infrastructure;
    using Commands;
    using IO;
    using ViewModels;
    using Properties;
    using Utility;
    using Microsoft.Win32;
    using System.IO;
    using System.Reflection;

    public class TrayIconMenu : ContextMenuStrip
    {
        private readonly ApplicationWindow _associatedWindow;
        private ToolStripMenuItem tsmShowOptions;
        private ToolStripSeparator tsmSeparator;
        private ToolStripMenuItem tsmStartWithWin;
        private ToolStripMenuItem tsmExit;
        private ToolStripMenuItem tsmGenerateAll;
        private ToolStripMenuItem tsmGenerateSingle;
        private ToolStripSeparator tsmSeparator2;

        /// <summary>
        /// Required designer variable.
        /// </summary>
        private IContainer components = null;

        private TrayIconMenu()
        {
            InitializeComponent();
            InitializeMenuItems();
        }

        public TrayIconMenu(ApplicationWindow mainAppWindow)
            : this()
        {
            this._associatedWindow = mainAppWindow;
        }

        public void InitializeMenuItems()
        {
            // Show options item
            this.tsmShowOptions.Text = Resources.ShowOptions;
            this.tsmShowOptions.Font = new System.Drawing.Font(tsmShowOptions.Font, tsmShowOptions.Font.Style | System.Drawing.FontStyle.Bold);
            
            this.tsmStartWithWin.Text = Resources.StartWithWin;
            this.tsmStartWithWin.Checked = GetWindowsStartupState();

            bool showEndIcon = false;

            this.tsmGenerateAll.Tag = typeof(ViewModels.CompleteGenerationViewModel);
            this.tsmGenerateAll.Text = Resources.GeneralOptionsTitle;
            this.tsmGenerateAll.Image = TSConstants.IconToImage(Resources.SolraDex);

                var completePath = TSConstants.GetSerializedFilePathFromType(typeof(ViewModels.CompleteGenerationViewModel));
                if (File.Exists(completePath))
                {
                    showEndIcon = true;
                    this.tsmGenerateAll.Visible = true;
                }
                else
                    this.tsmGenerateAll.Visible = false;

            this.tsmGenerateSingle.Tag = typeof(ViewModels.SingleComponentGenerationViewModel);
            this.tsmGenerateSingle.Text = Resources.WorkingComponentTitle;
            this.tsmGenerateSingle.Image = TSConstants.IconToImage(Resources.SolraDex);

                var singlePath = TSConstants.GetSerializedFilePathFromType(typeof(ViewModels.SingleComponentGenerationViewModel));
                if (File.Exists(singlePath))
                {
                    showEndIcon = true;
                    this.tsmGenerateSingle.Visible = true;
                }
                else
                    this.tsmGenerateSingle.Visible = false;

                if (showEndIcon)
                    this.tsmSeparator2.Visible = true;
                else
                    this.tsmSeparator2.Visible = false;

            this.tsmExit.Text = Resources.Exit;
        }

        

        private bool GetWindowsStartupState()
        {
            using (RegistryKey reg = global::Microsoft.Win32.Registry.CurrentUser)
            {
                using (RegistryKey key = reg.OpenSubKey(@"Software\Microsoft\Windows\CurrentVersion\Run", true))
                {
                    object valueKey = key.GetValue("SolraDex.AlyCE.ProjectGenerator.App");
                    if (valueKey == null)
                        return false;
                    return true;
                }
            }
        }

        private void ToggleWindowsStartup()
        {
            using (RegistryKey reg = global::Microsoft.Win32.Registry.CurrentUser)
            {
                using (RegistryKey key = reg.OpenSubKey(@"Software\Microsoft\Windows\CurrentVersion\Run", true))
                {
                    object valueKey = key.GetValue("SolraDex.AlyCE.ProjectGenerator.App");
                    if (valueKey == null)
                    {
                        key.SetValue("SolraDex.AlyCE.ProjectGenerator.App", Assembly.GetEntryAssembly().Location);
                        this.tsmStartWithWin.Checked = true;
                    }
                    else
                    {
                        key.DeleteValue("SolraDex.AlyCE.ProjectGenerator.App");
                        this.tsmStartWithWin.Checked = false;
                    }
                }
            }
        }

        #region Event Handlers

        private void tsmShowOptions_Click(object sender, EventArgs e)
        {
            this._associatedWindow.ShowMainWindow();
        }

        private void tsmGenerate_Click(object sender, EventArgs e)
        {
            var menuItem = sender as ToolStripMenuItem;
            if (menuItem != null && menuItem.Tag != null)
            {
                var mainWindow = System.Windows.Application.Current.MainWindow as ApplicationWindow;
                if (mainWindow != null) mainWindow.StartGeneration( (Type)menuItem.Tag );
            }
        }

        private void tsmStartWithWin_Click(object sender, EventArgs e)
        {
            ToggleWindowsStartup();
        }

        private void tsmExit_Click(object sender, EventArgs e)
        {
            this._associatedWindow.IsUserQuitting = true;
            System.Windows.Application.Current.Shutdown();
        }
        #endregion

        #region Component Designer generated code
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
            this.tsmShowOptions = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmSeparator = new System.Windows.Forms.ToolStripSeparator();
            this.tsmStartWithWin = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmExit = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmGenerateAll = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmGenerateSingle = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmSeparator2 = new System.Windows.Forms.ToolStripSeparator();

            this.SuspendLayout();
            // 
            // tsmShowOptions
            // 
            this.tsmShowOptions.Name = "tsmShowOptions";
            this.tsmShowOptions.Size = new System.Drawing.Size(188, 22);
            this.tsmShowOptions.Text = "Show Options";
            this.tsmShowOptions.Click += new System.EventHandler(this.tsmShowOptions_Click);
            // 
            // tsmSeparator
            // 
            this.tsmSeparator.Name = "tsmSeparator";
            this.tsmSeparator.Size = new System.Drawing.Size(185, 6);
            // 
            // tsmStartWithWin
            // 
            this.tsmStartWithWin.Name = "tsmStartWithWin";
            this.tsmStartWithWin.Size = new System.Drawing.Size(188, 22);
            this.tsmStartWithWin.Text = "Start With Windows";
            this.tsmStartWithWin.Click += new System.EventHandler(this.tsmStartWithWin_Click);
            // 
            // tsmExit
            // 
            this.tsmExit.Name = "tsmExit";
            this.tsmExit.Size = new System.Drawing.Size(188, 22);
            this.tsmExit.Text = "Exit";
            this.tsmExit.Click += new System.EventHandler(this.tsmExit_Click);

            //
            // tsmGenerateAll
            //
            this.tsmGenerateAll.Name = "tsmGenerateAll";
            this.tsmGenerateAll.Size = new System.Drawing.Size(188, 22);
            this.tsmGenerateAll.Text = "Generate All";
            this.tsmGenerateAll.Click += new System.EventHandler(this.tsmGenerate_Click);

            //
            // tsmGenerateSingle
            //
            this.tsmGenerateSingle.Name = "tsmGenerateSingle";
            this.tsmGenerateSingle.Size = new System.Drawing.Size(188, 22);
            this.tsmGenerateSingle.Text = "Generate Component";
            this.tsmGenerateSingle.Click += new System.EventHandler(this.tsmGenerate_Click);

            //
            // tsmSeparator2
            //
            this.tsmSeparator2.Name = "tsmSeparator2";
            this.tsmSeparator2.Size = new System.Drawing.Size(6, 6);
            // 
            // ContextMenuStrip
            // 
            this.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsmShowOptions,
            this.tsmSeparator,
            this.tsmGenerateAll,
            this.tsmGenerateSingle,
            this.tsmSeparator2,
            this.tsmStartWithWin,
            this.tsmExit});
            this.Size = new System.Drawing.Size(189, 120);
            this.ResumeLayout(false);
        }

        #endregion
    }
}
