#region Using

using System.Data.SqlClient;

using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.CommandModel;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using System.ComponentModel.DataAnnotations;

#endregion

namespace SolraDex.Alyante.MG_TabelleModulo
{
}
