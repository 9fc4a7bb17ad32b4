/*
 * Has only an empty constructor, so any registration behaviour comes from BaseRegistration.
 */
using SolraDex.FenriVia.CG_TabelleModulo.DTO;
using SolraDex.AlyCE.Services.Managers.IoC;

namespace SolraDex.FenriVia.CG_TabelleModulo.Managers
{
    public class Registration : BaseRegistration
    {
        public Registration()
        {
        }
    }
}
