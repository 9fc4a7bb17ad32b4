/*
 * Declares an empty class whose only member is a parameterless constructor.
 */
namespace SolraDex.Alyante.MG_Documenti
{
	public class DocumentoTestataEstesaMG_Validations
	{
		public DocumentoTestataEstesaMG_Validations() 
		{
		}
	}
}
