/*
 * Combo box element holding its entity property path and selected-item binding.
 */
using System.Windows;

namespace SolraDex.AlyCE.ReverseEngineeringFromVB6
{
	public class TMSComboBox : UIElement, IEntity
	{
		public string TMSEntityPropertyPath { get; set; }
		public string TMSSelectedItem { get; set; }
	}
}
