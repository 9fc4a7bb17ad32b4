/*
 * Serves as the application's main window base, in either of two modes chosen from the global
 * UseTrayIcon setting. With the tray icon, the window starts hidden, a notify icon with a
 * TrayIconMenu reopens it, and closing only hides it unless the user chose to quit. Without it,
 * the window is shown at once and closing shuts the application down. At start-up it rebuilds the
 * jump list with a task for each saved generation settings file. StartGeneration later loads such
 * a file and runs the work in a modal progress window.
 */
namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Windows
{
    using System.ComponentModel;
    using System.Windows;
    using System;
    using System.Windows.Forms;
    using Workflow;
    using ViewModels.Infrastructure;
    using System.IO;
    using System.Windows.Shell;
    using Utility;
    using Properties;
    using SolraDex.AlyCE.ProjectGenerator.IO;
    using Microsoft.Win32; 
    using Config;
    using Services;

    /// <summary>
    /// Adds tray-icon, jump-list and generation start-up behaviour to a plain WPF window.
    /// </summary>
    public class ApplicationWindow : Window
    {
        /// <summary>
        /// User use/not the trayIcon configuration in order to close the window.
        /// </summary>
        private bool _isUseTrayIcon;

        /// <summary>
        /// Flag defined in order to know if code is running in Design Mode
        /// </summary>
        private bool _isDesignMode;
        
        /// <summary>
        /// Gets or sets a value indicating whether user has requested quit the application using context menu.
        /// </summary>
        /// <value>
        /// 	<c>true</c> if user and quit the application; otherwise, <c>false</c>.
        /// </value>
        public bool IsUserQuitting { get; set; }
        
        /// <summary>
        ///   Used to show the balloon tip about minimizing the app only once.
        /// </summary>
        private bool _isShowHiddenMessage = true;

        /// <summary>
        /// Only read in the Closing handler, where it lets a close be turned into a hide when the
        /// tray icon is in use.
        /// </summary>
        private bool _isHideOnClose = true;
        /// <summary>
        /// Created for every instance, but only configured and made visible by BuildContextMenu.
        /// </summary>
        private NotifyIcon _alyceNotifyIcon = new NotifyIcon();

        public ApplicationWindow()
        {
            Height             = 700;
            Width              = 800;
            
            // In the designer, the whole runtime setup below is skipped, including the jump list,
            // tray icon and Closing handler.
            _isDesignMode      = DesignerProperties.GetIsInDesignMode(this);
            _isUseTrayIcon     = ApplicationOptions.GlobalSettings.UseTrayIcon;

            if (!_isDesignMode)
            {
                string currentWorkingDirectory = AppDomain.CurrentDomain.BaseDirectory;                
                // Must run before SetTaskBarItems, which builds the executable path from
                // Environment.CurrentDirectory.
                System.Environment.CurrentDirectory = currentWorkingDirectory;

                SetTaskBarItems();

                // In tray mode the window stays hidden until the notify icon is double-clicked or
                // the menu's show item is used.
                if (_isUseTrayIcon)
                    BuildContextMenu();
                else
                    ShowMainWindow();

                this.Closing += ApplicationWindow_Closing;
            }
        }

        /// <summary>
        /// Task bar items.
        /// </summary>
        private void SetTaskBarItems()
        {
            JumpListService jumpListService = new JumpListService();

            JumpList jumpList = JumpList.GetJumpList(System.Windows.Application.Current);
            // Clearing and applying first removes earlier tasks before the service adds the
            // current ones.
            jumpList.JumpItems.Clear();
            jumpList.Apply();

            // Each task is added only when the serialized settings file for its view model type
            // exists.
            string completePath = TSConstants.GetSerializedFilePathFromType(typeof(ViewModels.CompleteGenerationViewModel));
            string alyceAppLocation = FileUtils.Combine(Environment.CurrentDirectory, string.Format("{0}.exe", "SolraDex.AlyCE.ProjectGenerator.App"));

            JumpTask genAllComponentTask = new JumpTask();
            genAllComponentTask.Title           = Properties.Resources.AllComponentsGenTitle;
            genAllComponentTask.Description     = Properties.Resources.AllComponentsGenDesc;
            genAllComponentTask.CustomCategory  = Properties.Resources.Options;
            genAllComponentTask.ApplicationPath = alyceAppLocation;
            genAllComponentTask.IconResourcePath = alyceAppLocation;
            genAllComponentTask.IconResourceIndex = 0;
            // Command-line argument passed to the executable when this task is launched from the
            // taskbar.
            genAllComponentTask.Arguments       = "GenerateAll";

            if (File.Exists(completePath))
                jumpListService.AddJumpTask(genAllComponentTask);

            string singlePath = TSConstants.GetSerializedFilePathFromType(typeof(ViewModels.SingleComponentGenerationViewModel));

            JumpTask genSingleComponentTask = new JumpTask();
            genSingleComponentTask.Title             = Properties.Resources.WorkingComponentGenTitle;
            genSingleComponentTask.Description       = Properties.Resources.WorkingComponentGenDesc;
            genSingleComponentTask.CustomCategory    = Properties.Resources.Options;
            genSingleComponentTask.ApplicationPath   = alyceAppLocation;
            genSingleComponentTask.IconResourcePath  = alyceAppLocation;
            genSingleComponentTask.IconResourceIndex = 0;
            genSingleComponentTask.Arguments         = "GenerateSingle";

            if (File.Exists(singlePath))
                jumpListService.AddJumpTask(genSingleComponentTask);
        }


        private void BuildContextMenu()
        {
            // The menu's constructor sets item visibility from the saved settings files and the
            // start-up check from the registry.
            var trayIconMenu = new Infrastructure.TrayIconMenu(this);

            this._alyceNotifyIcon.Icon = Properties.Resources.SolraDex;
            this._alyceNotifyIcon.ContextMenuStrip = trayIconMenu;
            this._alyceNotifyIcon.Text = "SolraDex.AlyCE.ProjectGenerator.App";
            this._alyceNotifyIcon.DoubleClick += delegate
            {
                ShowMainWindow();
            };

            this._alyceNotifyIcon.Visible = true;
            // The balloon is shown for 3000 milliseconds.
            this._alyceNotifyIcon.ShowBalloonTip(3000, "SolraDex.AlyCE.ProjectGenerator.App", Properties.Resources.ApplicationStarted, ToolTipIcon.Info);
        }

        public void HideMainWindow()
        {
            // Hiding the taskbar button too leaves only the tray icon, as the way back to the
            // window.
            this.ShowInTaskbar = false;
            this.Hide();
        }

        public void ShowMainWindow()
        {
            this.WindowStartupLocation = WindowStartupLocation.CenterScreen;
            this.ShowInTaskbar = true;
            this.Focus();
            this.Show();
        }

        public void UpdateTrayIconMenu()
        {
            var menu = _alyceNotifyIcon.ContextMenuStrip as Infrastructure.TrayIconMenu;
            // Rebuilds the menu items so the generate entries match which settings files now
            // exist; has no effect without the tray icon.
            if (_isUseTrayIcon && menu != null)
            {
                menu.InitializeMenuItems();
            }
        }

        public void SetNotifyIconVisibility(bool value)
        {
            // A true value still leaves the icon hidden when the tray icon is not used.
            _alyceNotifyIcon.Visible = value && _isUseTrayIcon;
        }
        
        #region Private methods

        private void ApplicationWindow_Closing(object sender, CancelEventArgs e)
        {
            // Use the TrayIcon or just close the window
            if (_isUseTrayIcon)
            {
                // The tray menu's Exit sets IsUserQuitting before calling Shutdown, so that close
                // goes through while ordinary closes are cancelled and hidden.
                if (_isHideOnClose && !IsUserQuitting)
                {
                    e.Cancel = true;
                    if (_isShowHiddenMessage)
                    {
                        // Remove the baloon tip message the next time if user clicks on notify icon
                        this._alyceNotifyIcon.Click += delegate { _isShowHiddenMessage = false; };
                        var message = string.Format("{0} {1}", "SolraDex.AlyCE.ProjectGenerator.App", Properties.Resources.Minimized);
                        // Show minimized message
                        this._alyceNotifyIcon.ShowBalloonTip(3000, "SolraDex.AlyCE.ProjectGenerator.App", message, ToolTipIcon.Info);
                    }
                    this.HideMainWindow(); // Hide the window
                }
                else
                {
                    // Hides the icon on a real quit so it does not stay in the tray.
                    this.SetNotifyIconVisibility(false);
                }
            }
            else
                System.Windows.Application.Current.Shutdown();
        }

        /// <summary>
        /// Awaits the deserialization of the settings saved for the given view model type, gives a
        /// new WorkflowInvoker those options, and then shows the progress window modally.
        /// </summary>
        internal async void StartGeneration(System.Type serializedObjectType)
        {
            var progressWindow = ServiceLocator.Instance.GetInstance<ProgressWindow>();
            
            progressWindow.WindowStartupLocation = WindowStartupLocation.CenterScreen;
            
            if (serializedObjectType == typeof(ViewModels.CompleteGenerationViewModel))
            {
                progressWindow.ProgressTitle = Properties.Resources.AllComponentProcessing;
                progressWindow.WorkflowInvoker = new WorkflowInvoker();
                progressWindow.WorkflowInvoker.SetCompleteGenerationOptions(await SerializableViewModel.DeserializeAsync<ViewModels.CompleteGenerationViewModel>()
                );
            }
            else if (serializedObjectType == typeof(ViewModels.SingleComponentGenerationViewModel))
            {
                var currentWorkingComponent = await SerializableViewModel.DeserializeAsync<ViewModels.SingleComponentGenerationViewModel>();

                // The resource format string receives the component name as its first argument.
                progressWindow.ProgressTitle = string.Format(Properties.Resources.SingleComponentProcessing,
                    currentWorkingComponent.ComponentName);
                progressWindow.WorkflowInvoker = new WorkflowInvoker();
                progressWindow.WorkflowInvoker.SetSingleComponentGenerationOptions(currentWorkingComponent);
            }

            // With singleInstance true, WindowManager first closes any ProgressWindow it still
            // tracks; ShowDialog then blocks until this one closes.
            Infrastructure.WindowManager.ShowModal(progressWindow, true);
        }

        #endregion
    }
}
