using SolraDex.Belnerix.CO_TabelleModulo;
using SolraDex.Belnerix.CO_TabelleModulo.Security;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Acl.Contracts;
using SolraDex.AlyCE.DomainModel.ChangeTrackInfo;
using SolraDex.AlyCE.DomainModel.Validation;

namespace SolraDex.Belnerix.PD_TabelleModulo
{
}
