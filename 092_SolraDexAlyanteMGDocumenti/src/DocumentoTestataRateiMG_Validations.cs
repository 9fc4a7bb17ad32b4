/*
 * An empty validation class for DocumentoTestataRateiMG whose only member is a constructor that
 * does nothing.
 */
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.DomainModel;
    

namespace SolraDex.Alyante.MG_Documenti
{
    public class DocumentoTestataRateiMG_Validations
    {
        public DocumentoTestataRateiMG_Validations()
        {
        }
    }
}
