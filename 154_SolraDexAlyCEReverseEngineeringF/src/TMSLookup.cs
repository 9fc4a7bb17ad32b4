/*
 * Lookup element holding its property path plus value and entity-value bindings.
 */
using System.Windows;

namespace SolraDex.AlyCE.ReverseEngineeringFromVB6
{
	public class TMSLookup : UIElement, IEntity
	{
		public string TMSEntityPropertyPath { get; set; }
		public string TMSValueBinding { get; set; }
		public string TMSEntityValue {get;set;}
	}
}
