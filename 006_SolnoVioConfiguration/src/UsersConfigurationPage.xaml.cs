/*
 * Hosts the users configuration view, binding a UsersConfigurationViewModel outside the designer;
 * Refresh reloads it by calling its Refresh with false.
 */
using System.ComponentModel;
using SolnoVio.Configuration.ViewModels;
using SolnoVio.Configuration.ViewModels.Base;

namespace SolnoVio.Configuration
{
	public partial class UsersConfigurationPage : ICanRefreshData
	{
		public UsersConfigurationPage()
		{
			InitializeComponent();

			if (DesignerProperties.GetIsInDesignMode(this))
			{
				return;
			}

			var vm = new UsersConfigurationViewModel(new UIService(this));

			DataContext = vm;
		}
		
		public void Refresh()
		{
			((UsersConfigurationViewModel) DataContext).Refresh(false);
		}
	}
}
