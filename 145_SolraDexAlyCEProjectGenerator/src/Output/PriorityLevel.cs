namespace SolraDex.AlyCE.ProjectGenerator.Output
{
	/// <summary>
	/// Ordered from least to most severe, so comparisons such as &gt;= Warning rely on this order.
	/// </summary>
	public enum PriorityLevel
	{
		Debug,
		Info,
		Warning,
		Error,
		// The name the tool's window uses.
		Information = Info
	}
}
