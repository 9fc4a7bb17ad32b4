/*
 * Declares the controller for the "Anagrafica" resource; it adds no routes of its own, and both
 * constructors only defer to the base class.
 */
using System;
using SolraDex.AlyCE.Services.Controllers;

namespace SolraDex.FenriVia.CO_TabelleModulo.Controllers
{
    public class AnagraficaGeneraleCOController : V1Controller
    {
        public override String ResourceName => "Anagrafica";

        public AnagraficaGeneraleCOController()
        {
        }

        internal AnagraficaGeneraleCOController(bool disableRoutingConfiguration) : base(disableRoutingConfiguration)
        {
        }
    }
}
