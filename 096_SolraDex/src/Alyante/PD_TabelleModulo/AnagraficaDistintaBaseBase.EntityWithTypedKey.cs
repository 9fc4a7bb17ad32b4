/*
 * Supplies the two key factories for AnagraficaDistintaBasePD. One builds an
 * AnagraficaDistintaBasePDKey with no entity given. The other passes the entity to the key's base,
 * so that while EntityOwner is set the key reads and writes that entity's Iddisba.
 */
#region Usings

using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Shared.Contracts;


using SolraDex.Alyante.CI_TabelleModulo;
using SolraDex.Alyante.CI_TabelleModulo.Services;
using SolraDex.AlyCE.Services;
using SolraDex.Alyante.CO_Extendibility;

#endregion Usings

namespace SolraDex.Alyante.PD_TabelleModulo
{
    public partial class AnagraficaDistintaBasePD
    {

        #region Complex Key Evaluation

        public override IEntityKey CreateKey()
        {
            return new AnagraficaDistintaBasePDKey();
        }

        /// <summary>
        /// Any IEntity that is not an AnagraficaDistintaBasePD fails at this cast with
        /// InvalidCastException.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new AnagraficaDistintaBasePDKey((AnagraficaDistintaBasePD)currentEntity);
        }

        #endregion Complex Key Evaluation
    }
}
