using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.EntityValidation;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.Alyante.MG_TabelleModulo.Localization;



namespace SolraDex.Alyante.MG_TabelleModulo
{
    #region ZonaMG_Validations

    /// <summary>
    /// ZonaMG_Validations class.
    /// </summary>
    public class ZonaMG_Validations
    {
        #region Constructors

        /// <summary>
        /// Initializes a new instance of the class <see cref="ZonaMG_Validations"/>.
        /// </summary>
        public ZonaMG_Validations()
        {

        }
        #endregion
    }

    #endregion
}
