/*
 * Holds the switches for a generation run over all components, stores them as XML and starts that
 * run. Each option property raises a change notification only when its value actually changes, and
 * turning on circular dependency verification also turns on model business generation. Executing
 * StartGeneration first calls SerializeAsync on this instance. It then takes the progress window
 * from the service locator, hands this instance to a new WorkflowInvoker and shows the window
 * modally. When imports are satisfied, options saved earlier are read back from SerializationPath,
 * but only if that file exists.
 */
#region using directives
using System;
using System.IO;
using System.Windows.Input;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Commands;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Properties;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Services;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels.Infrastructure;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Windows;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Windows.Infrastructure;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Workflow;
using System.ComponentModel.Composition;
using SolraDex.AlyCE.ProjectGenerator.Utils;
using System.Xml.Serialization;
#endregion

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels
{
	/// <summary>
	/// View model for the complete generation
	/// </summary>
	[Export]
	public class CompleteGenerationViewModel : SerializableViewModel, IGenerationViewModel
	{
		#region private members

		/// <summary>
		/// Each field backs the XML-serialized option property of the same name and stays false
		/// until it is set or until saved options are loaded.
		/// </summary>
		private bool _isCheckInAlways;
		private bool _isCompile;
		private bool _isCompileTest;
		private bool _isDisableProjectMerge;
		private bool _isDisableSolutionMerge;
		private bool _isExecuteUnitTests;
		private bool _isValidateModels;
		private bool _isGenerateModelBusiness;
		private bool _isGenerateWebApi;
		private bool _isPostGenerationLabel;
		private bool _isPreGenerationLabel;
		private bool _isTfsApplication;
		private bool _isTfsIntegration;
		private bool _isVerifyCircularDependency;
		private bool _isCheckInOnProjectError;
		private bool _isCheckInOnUnitTestProjectError;
		private bool _isCheckInOnUnitTestFailed;

		#endregion

		#region Options

		/// <summary>
		/// XmlElement makes the value part of the saved options file, so it is written by
		/// SerializeAsync and restored by OnImportsSatisfied.
		/// </summary>
		[XmlElement]
		public bool IsVerifyCircularDependency
		{
			get { return _isVerifyCircularDependency; }
			set
			{
				// The equality guard keeps repeated sets of the same value from raising
				// PropertyChanged or forcing the dependent option again.
				if (_isVerifyCircularDependency != value)
				{
					_isVerifyCircularDependency = value;
					OnPropertyChanged("IsVerifyCircularDependency");
					// Setting true goes through the IsGenerateModelBusiness setter, so that
					// property raises its own notification if it was false. Setting false leaves
					// model business generation unchanged, and clearing model business later does
					// not clear this flag.
					if (value)
						IsGenerateModelBusiness = true;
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

		[XmlElement]
		public bool IsValidateModels
		{
			get { return _isValidateModels; }
			set
			{
				if (_isValidateModels != value)
				{
					_isValidateModels = value;
					OnPropertyChanged("IsValidateModels");
				}
			}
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
		public bool IsTfsApplication
		{
			get { return _isTfsApplication; }
			set
			{
				if (_isTfsApplication != value)
				{
					_isTfsApplication = value;
					OnPropertyChanged("IsTfsApplication");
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
		public bool IsExecuteUnitTests
		{
			get { return _isExecuteUnitTests; }
			set
			{
				if (_isExecuteUnitTests != value)
				{
					_isExecuteUnitTests = value;
					OnPropertyChanged("IsExecuteUnitTests");
				}
			}
		}

		/// <summary>
		/// The getter always returns false and the setter discards its value, so the saved file
		/// always holds false and a loaded true is dropped.
		/// </summary>
		[XmlElement]
		public bool IsGenerateUI
		{
			get { return false; }
			set { }
		}

		#endregion

		/// <summary>
		/// Initializes a new instance of the <see cref="CompleteGenerationViewModel"/> class.
		/// </summary>
		public CompleteGenerationViewModel()
		{
			// StartGeneration is created here so it exists before any binding reads it; its
			// can-execute check always allows it.
			StartGeneration = new DelegateCommand(ExecuteStartGeneration, CanExecuteStartGeneration);
		}

		/// <summary>
		/// Gets or sets the start generation command.
		/// </summary>
		/// <value>The start generation command.</value>
		[XmlIgnore]
		public ICommand StartGeneration { get; set; }

		/// <summary>
		/// Determines whether this instance can execute start generation the specified obj.
		/// </summary>
		/// <param name="obj">The obj.</param>
		/// <returns>
		/// 	<c>true</c> if this instance can execute start generation the specified obj; otherwise, <c>false</c>.
		/// </returns>
		private bool CanExecuteStartGeneration(object obj)
		{
			// No option combination blocks the run, including all options being false.
			return true;
		}

		/// <summary>
		/// Executes the start generation.
		/// </summary>
		/// <param name="obj">The obj.</param>
		private void ExecuteStartGeneration(object obj)
		{
            // SerializeAsync is not awaited, so the progress window opens without waiting for the
            // options to be written.
            SerializeAsync(this);
           
			//launch progress window
			ProgressWindow progressWnd = ServiceLocator.Instance.GetInstance<ProgressWindow>();
			progressWnd.WindowStartupLocation = System.Windows.WindowStartupLocation.CenterScreen;
			// The title comes from the resource string for processing all components, without any
			// component name.
			progressWnd.ProgressTitle = Properties.Resources.AllComponentProcessing;

			//set workflow options
			progressWnd.WorkflowInvoker = new WorkflowInvoker();
			// The invoker is given this view model itself, so it reads the options as they stand
			// when it queries them.
			progressWnd.WorkflowInvoker.SetCompleteGenerationOptions(this);

			WindowManager.ShowModal(progressWnd, true);
		}

		/// <summary>
		/// This async void method returns to its caller at the first await, and the loaded values
		/// are applied afterwards; an exception from loading is not passed back to the caller.
		/// </summary>
		public override async void OnImportsSatisfied()
		{
			// Without a saved file every option keeps its default of false.
			if (File.Exists(SerializationPath))
			{
				// The instance read from the file is not used directly; SetValues applies its
				// values to this instance.
				SetValues(await DeserializeAsync<CompleteGenerationViewModel>());
			}
		}
	}
}
