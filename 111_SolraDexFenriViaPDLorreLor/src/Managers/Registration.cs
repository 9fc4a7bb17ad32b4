using SolraDex.AlyCE.Services.Managers.IoC;

namespace SolraDex.FenriVia.PD_LorreLor.Managers
{
    /// <summary>
    /// Registers the module's managers with the base registration, which the web host finds by
    /// the module's assembly.
    /// </summary>
    public class Registration : BaseRegistration
    { }
}
