/*
 * Declares an empty public class with no members beyond the implicit default constructor.
 */
namespace SolraDex.Alyante.MG_Documenti
{
	#region Validations
	public class DocumentoCorpoRiferimentoMG_Validations
	{
		#region Constructors
		#endregion

		#region Members
		#endregion

		#region Protected Methods
		#endregion

		#region Private Methods
		#endregion
	}
	#endregion
}
