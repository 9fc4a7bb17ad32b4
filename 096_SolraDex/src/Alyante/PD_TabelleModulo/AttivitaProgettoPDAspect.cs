using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.Alyante.CO_TabelleModulo.Security;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Acl.Contracts;
using SolraDex.AlyCE.DomainModel.ChangeTrackInfo;
using SolraDex.AlyCE.DomainModel.Validation;

namespace SolraDex.Alyante.PD_TabelleModulo
{
}
