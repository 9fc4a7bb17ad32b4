using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Security.Permissions;
using System.Threading;
using System.Globalization;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;
using System.Drawing.Design;
using Ox.Framework.Sys.RegisterClasse.Classes;

namespace Ox.Framework.Sys.ComposantModel
{
    /// <summary>
    /// Indique UI Culture Courante pour le BackgroundWorker
    /// </summary>
    public enum BackgroundWorkerCultureInfo
    {
        // #######################
        /// <summary>
        /// UICulture du thread non changée
        /// </summary>
        None,
        
        //#######################
        /// <summary>
        /// Passage CultureInfo.CurrentUICulture au thread (comportement par defaut)
        /// </summary>
        CurrentUICultureInfo,

        // #######################
        /// <summary>
        /// Passage CultureInfo.CurrentCulture au thread
        /// </summary>
        CurrentCultureInfo,

        // #######################
        /// <summary>
        /// Passage CultureInfo.InstalledUICulture au thread
        /// </summary>
        InstalledUICulture,

        // #######################
        /// <summary>
        /// Passage CultureInfo.ChoiceCultureInfo au thread
        /// </summary>
        ChoiceCultureInfo
    }
      
    // #######################
    /// <summary>
    /// BackgroundWorker Multi-Domain
    /// </summary>
    [HostProtection(SecurityAction.LinkDemand, SharedState = true), 
    DefaultEvent("DoWork"),
    Description("BackgroundWorker Multi-Domain"),
    ToolboxItem(false),
    NoRegisterType,
    Serializable
    ]
    public class PRISATROBackgroundWorker : PRISATROBaseBackgroundWorker
    {
        // #######################
        /// <summary>
        /// Garde la CultureInfo du thread en cours
        /// </summary>
        private CultureInfo cultureInfo;

        // #######################
        /// <summary>
        /// CultureInfo par défault utilisée
        /// </summary>
        private CultureInfo choiceCultureInfo=null;
		#region Event
		// #####################
		private const string STR_Culture="Culture";
		// #####################
		private const string STR_Comportment="Comportment";        
		// #####################
		private const string STR_ActiveLaGestionDesControles="Active la gestion des controles";
		#endregion
        // #######################
        private bool getUserStateOnRunWorkerCompleted;
        
        // #######################
        [Browsable(false)]
        public bool GetUserStateOnRunWorkerCompleted
        {
            get
            {
                return this.getUserStateOnRunWorkerCompleted;
            }
            set
            {
                this.getUserStateOnRunWorkerCompleted = value;
            }
        }

		#region CultureInfosBackgroundWorker
		// #####################
		private BackgroundWorkerCultureInfo cultureInfosBackgroundWorker = BackgroundWorkerCultureInfo.CurrentUICultureInfo;

		// #####################
		/// <summary>
		/// Indique CultureInfo Courante pour le BackgroundWorker
		/// </summary>
		[Category(PRISATROBackgroundWorker.STR_Culture),
		Localizable(false),
		System.ComponentModel.Browsable(true)
		]
		public BackgroundWorkerCultureInfo CultureInfosBackgroundWorker
		{
			get{return cultureInfosBackgroundWorker;}
			set{cultureInfosBackgroundWorker=value;}
		}
		#endregion
        [Category(PRISATROBackgroundWorker.STR_Culture),
		Localizable(false),
		System.ComponentModel.Browsable(true)
		]
		public CultureInfo ChoiceCultureInfo
		{
			get{return choiceCultureInfo;}
			set{choiceCultureInfo=value;}
		}
		#region Enabled
		// #####################
		private bool enabled=true;
		
		// #####################
		[Category(STR_Comportment),
		Description(STR_ActiveLaGestionDesControles),
		DefaultValue(true),
		Localizable(false),
		System.ComponentModel.Browsable(true)
		]	
		public new bool Enabled
		{
			get{return enabled;}
			set{enabled=value;}
		}

		#endregion
        // #######################
        /// <summary>
        /// Exécution du delegué
        /// </summary>
        /// <param name="e">The <see cref="System.ComponentModel.DoWorkEventArgs"/> instance containing the event data.</param>
        protected override void OnDoWork(DoWorkEventArgs e)
        {
            // Runs on the worker thread. It applies the culture captured when RunWorkerAsync was
            // called; null only if OnDoWork runs without that call.
            Thread.CurrentThread.CurrentUICulture = cultureInfo;
            // When enabled, the argument becomes the default result, so RunWorkerCompleted
            // receives it unless the DoWork handler sets its own result.
            if (getUserStateOnRunWorkerCompleted)
                e.Result = e.Argument;
            base.OnDoWork(e);
        }

        // #######################
        /// <summary>
        /// Execute de façon assynchone le delegué
        /// </summary>
        /// <param name="argument">Message envoyé au delegué</param>
        [ReflectionPermission(SecurityAction.Assert, MemberAccess = true)]
        public override void RunWorkerAsync(object argument)
        {
            // A non-null culture means a run is still in progress, so the culture captured for
            // that run is kept instead of being taken again.
            if (this.cultureInfo == null) // un running workerasync ?
            {
                // Default value. It covers None, and ChoiceCultureInfo when no culture has been
                // chosen.
                cultureInfo = Thread.CurrentThread.CurrentUICulture;//garde la valeur du uiculture

                switch (this.cultureInfosBackgroundWorker)
                {
                    // None leaves the thread's current UI culture as the value to pass.
                    case BackgroundWorkerCultureInfo.None: ;
                        break;

                    case BackgroundWorkerCultureInfo.CurrentUICultureInfo:
                        this.cultureInfo = Thread.CurrentThread.CurrentUICulture;
                        break;

                    case BackgroundWorkerCultureInfo.CurrentCultureInfo:
                        this.cultureInfo = Thread.CurrentThread.CurrentCulture;
                        break;

                    case BackgroundWorkerCultureInfo.InstalledUICulture:
                        this.cultureInfo = CultureInfo.InstalledUICulture;
                        break;

                    case BackgroundWorkerCultureInfo.ChoiceCultureInfo:
						// A null chosen culture falls back to the caller's current UI culture.
						this.cultureInfo = choiceCultureInfo == null ? this.cultureInfo : choiceCultureInfo;
                        break;
                }
            }
            // The base call raises an exception if the worker is already busy; the culture
            // captured above has already been stored by then.
            base.RunWorkerAsync(argument);
        }

        // #######################
        /// <summary>
        /// Raises the <see cref="E:PRISATROBackgroundWorker.RunWorkerCompleted"/> event.
        /// </summary>
        /// <param name="e">The <see cref="System.ComponentModel.RunWorkerCompletedEventArgs"/> instance containing the event data.</param>
        protected override void OnRunWorkerCompleted(RunWorkerCompletedEventArgs e)
        {
            // Clearing the culture lets the next RunWorkerAsync capture it again from the calling
            // thread.
            cultureInfo = null;
            base.OnRunWorkerCompleted(e);
        }

        // #######################
        /// <summary>
        /// Starts execution of a background operation.
        /// </summary>
        public void RunWorkerAsync()
        {
            // Calls the argument overload with null, so the culture selection and capture above
            // still apply.
            this.RunWorkerAsync(null);
        }
    }
}
