/*
 * Registration type for this module's managers. Its constructor only calls the BaseRegistration
 * constructor and adds nothing of its own.
 */
using SolraDex.AlyCE.Services.Managers.IoC;
using SolraDex.FenriVia.MG_TabelleModulo.Managers;
using SolraDex.FenriVia.MG_TabelleModulo.Managers.Custom;


namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    public class Registration : BaseRegistration
    {

        public Registration() : base()
        {
        }

    }
}
