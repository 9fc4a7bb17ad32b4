namespace SolraDex.Alyante.MG_Documenti
{
    using SolraDex.AlyCE.DomainModel;
	
	
	/// <summary>
	/// Holds no validation rules for document lines.
	/// </summary>
	public partial class DocumentoCorpoMG_Validations
	{
	}
}
