/*
 * Exposes a sequence of types from GetModules plus the UtenteApplicativo and IdAziendaDefault
 * strings for test configuration.
 */
using System.Collections.Generic;
using Nancy;
using Nancy.Bootstrapper;

namespace SolraDex.AlyCE.Services.Controllers.Testing
{
    public interface ITestConfigurator
    {
        IEnumerable<System.Type> GetModules();

        string UtenteApplicativo { get; }

        string IdAziendaDefault { get; }
    }
}
