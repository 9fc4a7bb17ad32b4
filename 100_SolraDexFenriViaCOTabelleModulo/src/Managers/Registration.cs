/*
 * Declares this module's registration type, adding nothing to BaseRegistration.
 */
using SolraDex.AlyCE.Services.Managers.IoC;

namespace SolraDex.FenriVia.CO_TabelleModulo.Managers
{
    public class Registration : BaseRegistration
    { }
}
