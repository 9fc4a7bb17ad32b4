/*
 * Manager IoC registration that adds nothing to BaseRegistration beyond its constructor.
 */
using SolraDex.AlyCE.Services.Managers.IoC;

namespace SolraDex.FenriVia.LI_TabelleModulo.Managers
{
    public class Registration : BaseRegistration
	{
        #region Constructors
        public Registration() : base() { }
        #endregion
    }
}
