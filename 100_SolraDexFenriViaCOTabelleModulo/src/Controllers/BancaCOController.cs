/*
 * Declares the controller for the "Banca" resource; it registers no routes of its own. The public
 * constructor relies on the base defaults, and the internal one passes the routing-disable flag to
 * the base.
 */
using System;
using Nancy;
using Nancy.Routing;
using Swagger.ObjectModel;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Results;
using SolraDex.AlyCE.Services.Controllers;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using WebApi.Shared;


namespace SolraDex.FenriVia.CO_TabelleModulo.Controllers
{
    public class BancaCOController : V1Controller
    {
        public override String ResourceName => "Banca";

        public BancaCOController()
        {
        }

        internal BancaCOController(bool disableRoutingConfiguration) : base(disableRoutingConfiguration)
        {
        }
    }
}
