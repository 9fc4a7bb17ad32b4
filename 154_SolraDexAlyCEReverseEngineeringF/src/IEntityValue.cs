namespace SolraDex.AlyCE.ReverseEngineeringFromVB6
{
	/// <summary>
	/// A converted control that shows a value: DecorateHelper sets its '#'-prefixed value binding.
	/// </summary>
	public interface IEntityValue : IEntity
	{
		string TMSValueBinding { get; set; }
	}
}
