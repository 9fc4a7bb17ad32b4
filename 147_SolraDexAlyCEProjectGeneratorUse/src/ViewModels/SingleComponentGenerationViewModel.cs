/*
 * Holds the options for generating one named component, stores them as XML, supplies the list of
 * components to choose from and starts the run. ComponentName controls StartGeneration: the
 * command is enabled only for a non-blank name, and each change to the name re-raises
 * CanExecuteChanged. The component list is loaded once per instance, on first use, from the tool
 * configuration and MetaDataService. It is then passed to a modal picker, and a confirmed choice
 * becomes ComponentName. Starting a run calls SerializeAsync and hands this instance to a new
 * WorkflowInvoker on a modal progress window. Options saved earlier are reloaded when imports are
 * satisfied and the file exists.
 */
#region using directives
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Input;
using System.Xml.Serialization;
using SolraDex.AlyCE.DeveloperSettings;
using SolraDex.AlyCE.ProjectGenerator.Services;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Commands;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Properties;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Services;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels.Infrastructure;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Windows;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Windows.Infrastructure;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Workflow;
using System.ComponentModel.Composition;
using SolraDex.AlyCE.ProjectGenerator.Utils;
#endregion

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels
{
	/// <summary>
	/// View model to generate single component code
	/// </summary>
	[Export]
	public class SingleComponentGenerationViewModel : SerializableViewModel, IGenerationViewModel
	{
		#region private members

        /// <summary>
        /// Name of the component to generate; it is the only value that controls whether
        /// StartGeneration may run.
        /// </summary>
        private string _componentName;
		private bool _isCheckInAlways;
		private bool _isCheckInOnUnitTestProjectError;
		private bool _isCheckInOnProjectError;
		private bool _isCheckInOnUnitTestFailed;
        private bool _isGenerateModelBusiness;
        private bool _isGenerateWebApi;
		private bool _isCompile;
		private bool _isDisableProjectMerge;
		private bool _isDisableSolutionMerge;
		private bool _isGetLatestApplication;
		private bool _isPostGenerationLabel;
		private bool _isPreGenerationLabel;
		private bool _isTfsIntegration;
		private bool _isCompileTest;
		/// <summary>
		/// The factory is static because a field initializer cannot use the instance. With
		/// isThreadSafe true the list is built once even under concurrent reads, and an exception
		/// thrown while building it is cached and thrown again on every later read.
		/// </summary>
		private readonly Lazy<IEnumerable<string>> _componentListLazy = new Lazy<IEnumerable<string>>(InitializeComponentList, true);
        
		#endregion

		#region Options

		/// <summary>
		/// The name is saved with the other options, so a reloaded name re-enables StartGeneration
		/// through this setter.
		/// </summary>
		[XmlElement]
		public string ComponentName
		{
			get { return _componentName; }
			set
			{
				if (_componentName != value)
				{
					_componentName = value;
					OnPropertyChanged("ComponentName");
					// This relies on the constructor having created StartGeneration before any
					// name is set; the command then re-queries CanExecuteStartGeneration.
					StartGeneration.RaiseCanExecuteChanged();
				}
			}
		}

        [XmlElement]
        public bool IsGenerateModelBusiness
        {
            get { return _isGenerateModelBusiness; }
            set
            {
                if (_isGenerateModelBusiness != value)
                {
                    _isGenerateModelBusiness = value;
                    OnPropertyChanged("IsGenerateModelBusiness");
                }
            }
        }

        [XmlElement]
        public bool IsGenerateWebApi
        {
            get { return _isGenerateWebApi; }
            set 
            { 
                if (_isGenerateWebApi != value)
                {
                    _isGenerateWebApi = value;
                    OnPropertyChanged("IsGenerateWebApi");
                }
            }
        }

        /// <summary>
        /// The getter always returns false and the setter ignores its value, so generating UI can
        /// never be turned on from here.
        /// </summary>
        [XmlElement]
        public bool IsGenerateUI {
            get { return false; }
            set { }
        }

		[XmlElement]
		public bool IsCompile
		{
			get { return _isCompile; }
			set
			{
				if (_isCompile != value)
				{
					_isCompile = value;
					OnPropertyChanged("IsCompile");
				}
			}
		}

		[XmlElement]
		public bool IsCompileTest
		{
			get { return _isCompileTest; }
			set
			{
				if (_isCompileTest != value)
				{
					_isCompileTest = value;
					OnPropertyChanged("IsCompileTest");
				}
			}
		}

		[XmlElement]
		public bool IsTfsIntegration
		{
			get { return _isTfsIntegration; }
			set
			{
				if (_isTfsIntegration != value)
				{
					_isTfsIntegration = value;
					OnPropertyChanged("IsTfsIntegration");
				}
			}
		}

		[XmlElement]
		public bool IsGetLatestApplication
		{
			get { return _isGetLatestApplication; }
			set
			{
				if (_isGetLatestApplication != value)
				{
					_isGetLatestApplication = value;
					OnPropertyChanged("IsGetLatestApplication");
				}
			}
		}

		[XmlElement]
		public bool IsPreGenerationLabel
		{
			get { return _isPreGenerationLabel; }
			set
			{
				if (_isPreGenerationLabel != value)
				{
					_isPreGenerationLabel = value;
					OnPropertyChanged("IsPreGenerationLabel");
				}
			}
		}

		[XmlElement]
		public bool IsPostGenerationLabel
		{
			get { return _isPostGenerationLabel; }
			set
			{
				if (_isPostGenerationLabel != value)
				{
					_isPostGenerationLabel = value;
					OnPropertyChanged("IsPostGenerationLabel");
				}
			}
		}

		[XmlElement]
		public bool IsDisableProjectMerge
		{
			get { return _isDisableProjectMerge; }
			set
			{
				if (_isDisableProjectMerge != value)
				{
					_isDisableProjectMerge = value;
					OnPropertyChanged("IsDisableProjectMerge");
				}
			}
		}

		[XmlElement]
		public bool IsDisableSolutionMerge
		{
			get { return _isDisableSolutionMerge; }
			set
			{
				if (_isDisableSolutionMerge != value)
				{
					_isDisableSolutionMerge = value;
					OnPropertyChanged("IsDisableSolutionMerge");
				}
			}
		}

		[XmlElement]
		public bool IsCheckInAlways
		{
			get { return _isCheckInAlways; }
			set
			{
				if (_isCheckInAlways != value)
				{
					_isCheckInAlways = value;
					OnPropertyChanged("IsCheckInAlways");
				}
			}
		}

		[XmlElement]
		public bool IsCheckInOnUnitTestProjectError
		{
			get { return _isCheckInOnUnitTestProjectError; }
			set
			{
				if (_isCheckInOnUnitTestProjectError != value)
				{
					_isCheckInOnUnitTestProjectError = value;
					OnPropertyChanged("IsCheckInOnUnitTestProjectError");
				}
			}
		}

		[XmlElement]
		public bool IsCheckInOnUnitTestFailed
		{
			get { return _isCheckInOnUnitTestFailed; }
			set
			{
				if (_isCheckInOnUnitTestFailed != value)
				{
					_isCheckInOnUnitTestFailed = value;
					OnPropertyChanged("IsCheckInOnUnitTestFailed");
				}
			}
		}

		[XmlElement]
		public bool IsCheckInOnProjectError
		{
			get { return _isCheckInOnProjectError; }
			set
			{
				if (_isCheckInOnProjectError != value)
				{
					_isCheckInOnProjectError = value;
					OnPropertyChanged("IsCheckInOnProjectError");
				}
			}
		}

        #endregion

        /// <summary>
		/// Initializes a new instance of the <see cref="SingleComponentGenerationViewModel"/> class.
		/// </summary>
		public SingleComponentGenerationViewModel()
		{
			// Both commands are created before any property is set, which the ComponentName setter
			// depends on.
			StartGeneration = new DelegateCommand(ExecuteStartGeneration, CanExecuteStartGeneration);
			OpenComponentDialog = new DelegateCommand(ExecuteOpenComponentDialog, CanExecuteOpenComponentDialog);
		}

		/// <summary>
		/// Gets the component list.
		/// </summary>
		/// <value>The component list.</value>
		[XmlIgnore]
		private IEnumerable<string> ComponentList
		{
			// The first read runs InitializeComponentList, so reading tool configuration and
			// metadata is put off until the picker is opened.
			get { return _componentListLazy.Value; }
		}

		/// <summary>
		/// Gets or sets the start generation command.
		/// </summary>
		/// <value>The start generation command.</value>
		[XmlIgnore]
		public IDelegateCommand StartGeneration { get; set; }

		/// <summary>
		/// Gets or sets the open component dialog command.
		/// </summary>
		/// <value>The open component dialog command.</value>
		[XmlIgnore]
		public ICommand OpenComponentDialog { get; set; }

		/// <summary>
		/// Initializes the component list.
		/// </summary>
		/// <returns></returns>
		private static IEnumerable<string> InitializeComponentList()
		{
			ToolConfiguration toolConfiguration = DeveloperUtility.LoadToolConfiguration();
			// The customization settings below are read from this configuration, so a missing
			// configuration has to stop the load here.
			Check.ThrowIf<InvalidOperationException>(toolConfiguration == null);

			IEnumerable<string> retVal = MetaDataService.GetAllComponentList();
			IList<string> componentList = new List<string>();

			// With customization enabled, a component stays only if CanGenerateComponent accepts
			// it for the configured level. Otherwise every component from MetaDataService is
			// copied, so with three components and one rejected the picker would show two when
			// enabled and three when disabled.
			if (toolConfiguration.EnableCustomizationLevel)
			{
				foreach (string component in retVal)
				{
					if (MetaDataService.CanGenerateComponent(component, toolConfiguration.CustomizationLevel))
						componentList.Add(component);
				}
			}
			else
				componentList = retVal.ToList();

			// The result is a materialized list, so enumerating it again does not query
			// MetaDataService again.
			return componentList;
		}

		/// <summary>
		/// Determines whether this instance can execute start generation the specified obj.
		/// </summary>
		/// <param name="obj">The obj.</param>
		/// <returns>
		/// 	<c>true</c> if this instance can execute start generation the specified obj; otherwise, <c>false</c>.
		/// </returns>
		private bool CanExecuteStartGeneration(object obj)
		{
			// A null, empty or whitespace-only name such as "  " keeps the command disabled.
			return !string.IsNullOrWhiteSpace(ComponentName);
		}

		/// <summary>
		/// Executes the start generation.
		/// </summary>
		/// <param name="obj">The obj.</param>
		private void ExecuteStartGeneration(object obj)
		{
			// SerializeAsync is not awaited, so the window opens while the options are still being
			// written.
			SerializeAsync(this);
			ProgressWindow progressWnd = ServiceLocator.Instance.GetInstance<ProgressWindow>();
            progressWnd.WindowStartupLocation = System.Windows.WindowStartupLocation.CenterScreen;
			// ComponentName is inserted into the resource format string to build the window title.
			progressWnd.ProgressTitle = string.Format(Properties.Resources.SingleComponentProcessing, ComponentName);

			//set workflow options
			progressWnd.WorkflowInvoker = new WorkflowInvoker();
			// The invoker is given this view model itself and reads the single-component options
			// from it.
			progressWnd.WorkflowInvoker.SetSingleComponentGenerationOptions(this);

			WindowManager.ShowModal(progressWnd, true);
		}

		/// <summary>
		/// Determines whether this instance [can execute open component dialog] the specified obj.
		/// </summary>
		/// <param name="obj">The obj.</param>
		/// <returns>
		/// 	<c>true</c> if this instance [can execute open component dialog] the specified obj; otherwise, <c>false</c>.
		/// </returns>
		private bool CanExecuteOpenComponentDialog(object obj)
		{
			// Before the list is loaded this returns true without loading it, so the picker stays
			// enabled. Once the list is loaded, an empty list disables the picker.
			return !_componentListLazy.IsValueCreated || ComponentList.Any();
		}

		/// <summary>
		/// Executes the open component dialog.
		/// </summary>
		/// <param name="obj">The obj.</param>
		private void ExecuteOpenComponentDialog(object obj)
		{
			// Opening the picker reads ComponentList, which triggers the load on first use, so an
			// exception from loading surfaces here.
			ComponentListWindow window = new ComponentListWindow(ComponentList);
			window.WindowStartupLocation = System.Windows.WindowStartupLocation.CenterScreen;
			bool? dialogResult = WindowManager.ShowModal(window, true);
			// Only a true dialog result changes ComponentName; false or null leaves the previous
			// name in place.
			if (dialogResult.HasValue && dialogResult.Value)
				ComponentName = window.ComponentName;
		}

		/// <summary>
		/// This async void method returns at the first await, so the saved values, including
		/// ComponentName, are applied after it has returned. If no saved file exists, the defaults
		/// stay in place.
		/// </summary>
		public override async void OnImportsSatisfied()
		{
			if (File.Exists(SerializationPath))
			{
				SetValues(await DeserializeAsync<SingleComponentGenerationViewModel>());
			}
		}
	}
}
