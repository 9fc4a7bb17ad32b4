/*
 * Declares the empty metadata class named by McRegAvanzPD's MetadataType attribute; having no
 * members, it contributes no member attributes.
 */
namespace SolraDex.Alyante.PD_LorreLor {
    using System.Data.Sql;
    using System.Data.SqlClient;
    using System.Data.SqlTypes;
    using SolraDex.Alyante.PD_LorreLor;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Attributes;
    using SolraDex.AlyCE.DomainModel.Validations;
    
    public class McRegAvanzPD_Validations {
    }
}
