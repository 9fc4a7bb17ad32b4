namespace SolraDex.Alyante.MG_TabelleModulo.Contracts
{
	/// <summary>
	/// A value that shows the summary line of a record (FillSinteticaInfo hands it over).
	/// </summary>
	public interface ISinteticaInfo
	{
		void Say(string info);
	}

	/// <summary>
	/// A record that tracks whether its fields were changed.
	/// </summary>
	public interface IDBBaseEntity
	{
		ModifiedFields ModifiedFields { get; }
	}

	/// <summary>
	/// The change flag of an IDBBaseEntity.
	/// </summary>
	public class ModifiedFields
	{
		public bool HasChanges { get; set; }
	}
}
