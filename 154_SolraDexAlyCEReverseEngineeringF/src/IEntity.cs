namespace SolraDex.AlyCE.ReverseEngineeringFromVB6
{
	/// <summary>
	/// A converted control bound to an entity property; DecorateHelper writes the resolved path here.
	/// </summary>
	public interface IEntity
	{
		string TMSEntityPropertyPath { get; set; }
	}
}
