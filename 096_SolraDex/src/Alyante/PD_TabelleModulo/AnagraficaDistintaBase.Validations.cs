#region Usings

using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.Alyante.CI_TabelleModulo;
using SolraDex.Alyante.CI_TabelleModulo.Services;
using SolraDex.AlyCE.Services;
using CommonValidations = SolraDex.AlyCE.DomainModel.Validations;

#endregion Usings

namespace SolraDex.Alyante.PD_TabelleModulo
{
    #region Validation Metadata

    public partial class AnagraficaDistintaBasePD
    {
        #region custom code

        #endregion
    }

    #endregion Validation Metadata
}
