namespace SolraDex.AlyCE.ReverseEngineeringFromVB6
{
	/// <summary>
	/// A named property of a VB6 form or control; the value is plain or a list of nested properties.
	/// </summary>
	public interface IVB6Property
	{
		string Name { get; set; }
		object Value { get; set; }
	}
}
