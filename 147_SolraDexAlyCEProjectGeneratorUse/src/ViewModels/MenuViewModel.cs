/*
 * Exposes the menu items collected by MEF, together with a taskbar progress state and value for
 * the view to bind. Both progress properties raise change notifications only when their value
 * changes, and the constructor sets their starting values without raising any.
 */
#region using directives
using System.Collections.Generic;
using System.Windows;
using SolraDex.AlyCE.ProjectGenerator.Services;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Commands;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Properties;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Services;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels.Infrastructure;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Windows;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.Windows.Infrastructure;
using System.ComponentModel.Composition;
using System.Windows.Shell;
#endregion

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels
{
	/// <summary>
	/// ViewModel to show the menu bar
	/// </summary>
	[Export]
	public class MenuViewModel : BaseViewModel
	{
		private TaskbarItemProgressState _progressState;
		private int _progressVal;

		/// <summary>
		/// MEF fills this with every export of IMenuItem it finds; the order is not set by this
		/// class.
		/// </summary>
		[ImportMany]
		public IEnumerable<IMenuItem> MenuItems { get; set; }

		public TaskbarItemProgressState ProgressState
		{
			get { return _progressState; }
			set
			{
				if (_progressState != value)
				{
					_progressState = value;
					OnPropertyChanged("ProgressState");
				}
			}
		}

		public int ProgressVal
		{
			get { return _progressVal; }
			set
			{
				if (_progressVal != value)
				{
					_progressVal = value;
					OnPropertyChanged("ProgressVal");
				}
			}
		}

		public MenuViewModel()
		{
			// The fields are written directly, so no PropertyChanged event fires for the starting
			// values.
			_progressState = TaskbarItemProgressState.None;
			_progressVal = -1;
		}
	}
}
