using SolraDex.AlyCE.Services.Managers;
using SolraDex.AlyCE.Services.Managers.IoC;

namespace SolraDex.FenriVia.FW_TabelleModulo.Managers
{
    /// <summary>
    /// This is the class used to register manager types into IoC container
    /// </summary>
    public class Registration : BaseRegistration
    {

    }
}
