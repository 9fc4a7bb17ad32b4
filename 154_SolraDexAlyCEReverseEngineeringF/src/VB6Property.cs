namespace SolraDex.AlyCE.ReverseEngineeringFromVB6
{
	/// <summary>
	/// Property with a plain value.
	/// </summary>
	public class VB6Property : IVB6Property
	{
		public string Name { get; set; }

		public object Value { get; set; }
	}
}
