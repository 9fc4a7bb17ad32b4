/*
 * Lets one handler be called either at once on the caller's thread (Execute) or later through a
 * PRISATROBackgroundWorker (ExternalExecute). On the deferred path DoWork sleeps SleepValue
 * milliseconds on a worker thread and then reports progress with the argument as user state. The
 * ProgressChanged handler then calls the stored delegate, and BackgroundWorker raises that event
 * through the context captured when RunWorkerAsync was called. The worker is built in the
 * constructor, rebuilt when TypeOfBackgroundWorker changes and disposed on explicit dispose, and
 * only one deferred call may be pending at a time.
 */
using System;
using System.Security.Permissions;
using System.ComponentModel;
using Ox.Framework.Sys.RegisterClasse.Classes;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;
using System.Threading;
using System.Globalization;

namespace Ox.Framework.Sys.ComposantModel
{
    /// <summary>
    /// PRISATROExternalDelegate
    /// </summary>
    [
    NoRegisterType,
    ToolboxItem(false)
    ]
    public sealed class PRISATROExternalDelegate : PRISATROObject
    {
        #region Delegates
        /// <summary>
        /// Signature of the wrapped function; it receives the argument given to Execute or
        /// ExternalExecute, which may be null.
        /// </summary>
        public delegate void PRISATROExternalDelegateHandler(object argument);
        #endregion
        
        #region Constants
        // #######################
        /// <summary>
        /// Valeur minimum de SleepValue
        /// <para>10</para>
        /// </summary>
        public const int MinSleep = 10;
        
        // #######################
        /// <summary>
        /// Valeur maximum de SleepValue
        /// <para>60000</para>
        /// </summary>
        public const int MaxSleep = 60000;
        #endregion

        #region Fields
		// #####################
		private CultureInfo choiceCultureInfo=null;

		// #####################
		int sleepValue = MinSleep;

		// #####################
		Type typeOfBackgroundWorker=typeof(PRISATROBackgroundWorker);
        // #######################
        private PRISATROBackgroundWorker _BackGroundWorker;
        // #######################
        private PRISATROExternalDelegateHandler fonctionHandler;

		/// <summary>
		/// Copied, with choiceCultureInfo, onto the worker before each ExternalExecute run.
		/// </summary>
		private BackgroundWorkerCultureInfo cultureInfosBackgroundWorker = BackgroundWorkerCultureInfo.CurrentUICultureInfo;
        #endregion

        #region BackGroundWorker methods
        // #######################
        private void _BackGroundWorker_DoWork(object sender, DoWorkEventArgs e)
        {
            // Runs on the worker thread, so the delay never blocks the caller; the value is
            // between MinSleep and MaxSleep.
            Thread.Sleep(this.sleepValue);
            // Hands the argument back as UserState so the handler runs from the progress callback
            // rather than on the worker thread; the percentage is always 0.
            _BackGroundWorker.ReportProgress(0, e.Argument);
        }

        // #######################
        private void _BackGroundWorker_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            // Receives the original argument passed through ReportProgress.
            this.fonctionHandler(e.UserState);
        }

        // #######################
        private void _BackGroundWorker_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
        }

        // #######################
        private void New_BackGroundWorker()
        {
            // The lock is on the type, so worker creation is serialized across all instances.
            lock (typeof(PRISATROExternalDelegate))
            {
                // The type set in TypeOfBackgroundWorker must be PRISATROBackgroundWorker or a class
                // derived from it. Any other type makes this cast fail.
                this._BackGroundWorker = (PRISATROBackgroundWorker)ClassUtils.NewInstance(typeOfBackgroundWorker);
                // Progress reporting must be on, otherwise ReportProgress in DoWork throws
                // InvalidOperationException; cancellation is switched off.
                this._BackGroundWorker.Enabled = true;
                this._BackGroundWorker.WorkerReportsProgress = true;
                this._BackGroundWorker.WorkerSupportsCancellation = false;
                // Handlers are attached to each new worker, so a rebuilt worker behaves like the
                // first one.
                this._BackGroundWorker.RunWorkerCompleted += new RunWorkerCompletedEventHandler(_BackGroundWorker_RunWorkerCompleted);
                this._BackGroundWorker.ProgressChanged += new ProgressChangedEventHandler(_BackGroundWorker_ProgressChanged);
                this._BackGroundWorker.DoWork += new DoWorkEventHandler(_BackGroundWorker_DoWork);
            }
        }

        // #######################
        private void FreeBackGroundWorker()
        {
            this._BackGroundWorker.Dispose();
        }
        #endregion

        #region Properties
        // #######################
        /// <summary>
        /// Donne ou assigne le type de PRISATROBackgroundWorker
        /// </summary>
        public Type TypeOfBackgroundWorker
        {
            get
            {
				return typeOfBackgroundWorker;
            }
            set
            {
				// Null is rejected, and setting the current type again does nothing, so the worker
				// is only rebuilt on a real change.
				if(value==null)
					throw new PRISATROArgNullException("TypeOfBackgroundWorker");
				if(value!=typeOfBackgroundWorker)
				{
					typeOfBackgroundWorker=value;
			        // The old worker is disposed before the replacement is created and wired.
			        this.FreeBackGroundWorker();
					this.New_BackGroundWorker();
				}
            }
        }
        // #######################
        /// <summary>
        /// Temporisation en milliseconde entre le DoWork et le ReportProgress.
        /// <para>Utilisé dans le cadre de la concurrence des ressources Console/Windows</para> 
        /// </summary>  
        public int SleepValue
        {
            get { return sleepValue; }
            set 
            {
                // Changing the delay is refused while a deferred call runs. The range is
                // inclusive: 10 and 60000 are accepted, while 9 or 60001 throw
                // PRISATROIndexOutOfRangeException.
                if (!this._BackGroundWorker.IsBusy)
                {
                    if (value > MaxSleep || value < MinSleep) 
                    {
                        throw new PRISATROIndexOutOfRangeException("SleepValue : " + value.ToString());
                    }
                    sleepValue = value;
                    
                }
                else
                {
                    throw new PRISATROExternalDelegateIsBusyException("SleepValue");
                }
            }
        }

		public CultureInfo ChoiceCultureInfo
		{
			get{return choiceCultureInfo;}
			set{choiceCultureInfo=value;}
		}
		public BackgroundWorkerCultureInfo CultureInfosBackgroundWorker
		{
			get{return cultureInfosBackgroundWorker;}
			set{cultureInfosBackgroundWorker=value;}
		}


		#endregion

        #region CycleOfLife
        // #######################
        public PRISATROExternalDelegate(PRISATROExternalDelegateHandler fonction) 
        {
            // A null function is rejected before any worker is created.
            if (fonction == null)
            {
                throw new PRISATROArgNullException("fonction");
            }

            // The worker exists from construction on, so SleepValue and ExternalExecute can read
            // IsBusy straight away.
            this.New_BackGroundWorker();	
            fonctionHandler = fonction;
        }

        // #######################
        protected override void ExpliciteDispose()
        {
            // The finally block makes the base clean-up run even if disposing the worker throws.
            try
            {
                this.FreeBackGroundWorker();
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }
        #endregion

        #region Executes
        // #######################
        public bool Execute()
        {
            return this.Execute(null);
        }

        // #######################
        public bool Execute(object argument)
        {
            // Synchronous: runs on the caller's thread and always returns true; exceptions from
            // the handler propagate to the caller.
            this.fonctionHandler(argument);
            return true;
        }

        // #######################
        public bool ExternalExecute()
        {
            return ExternalExecute(null);
        }

        // #######################
        public bool ExternalExecute(object argument)
        {
            // A second call while the worker is busy throws
            // PRISATROExternalDelegateIsBusyException instead of queuing.
            if (!this._BackGroundWorker.IsBusy)
            {
				// Culture settings are copied on every call, so changes made between calls take
				// effect. PRISATROBackgroundWorker only resolves them when its cached culture is
				// null, and it resets that culture on completion.
				this._BackGroundWorker.ChoiceCultureInfo=this.choiceCultureInfo;
				this._BackGroundWorker.CultureInfosBackgroundWorker=this.cultureInfosBackgroundWorker;
                _BackGroundWorker.RunWorkerAsync(argument);
                return true;
            }
            else
            {
                throw new PRISATROExternalDelegateIsBusyException("Execute");
            }
        }

        #endregion
    }
}
