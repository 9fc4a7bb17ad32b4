namespace SolraDex.FenriVia.MG_TabelleModulo.Controllers
{
    using SolraDex.AlyCE.Services.Controllers;

    /// <summary>
    ///     <para>Contains the AgentiMultipliMGController type.</para>
    /// </summary>
    public class AgentiMultipliMGController : V1Controller
    {
        /// <summary>
        ///     <para>Initializes a new instance of the <see cref="AgentiMultipliMGController" /> class.</para>
        /// </summary>
        public AgentiMultipliMGController()
        {
        }

        /// <summary>
        ///     <para>Initializes a new instance of the <see cref="AgentiMultipliMGController" /> class.</para>
        /// </summary>
        /// <param name="disableRoutingConfiguration">true to avoid routes to be registered; otherwhise false.</param>
        internal AgentiMultipliMGController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration)
        {
        }
    }
}
