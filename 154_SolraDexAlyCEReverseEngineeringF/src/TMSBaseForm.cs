/*
 * WPF element holding form-level root entity, view model, component names and a property path.
 */
using System.Windows;

namespace SolraDex.AlyCE.ReverseEngineeringFromVB6
{
	public class TMSBaseForm : UIElement, IEntity
	{
		public string TMSEntityRootName { get; set; }
		public string TMSViewModelType { get; set; }
		public string TMSComponentName { get; set; }
        public string TMSEntityPropertyPath { get; set; }
	}
}
