namespace SolraDex.FenriVia.MG_TabelleModulo.Controllers
{
    using SolraDex.AlyCE.Services.Controllers;

    /// <summary>
    ///     <para>Contains the BarCodeArticoloMGController type.</para>
    /// </summary>
    public class BarCodeArticoloMGController : BaseSearchController
    {
        /// <summary>
        ///     <para>Initializes a new instance of the <see cref="BarCodeArticoloMGController" /> class.</para>
        /// </summary>
        public BarCodeArticoloMGController()
        {
        }

        /// <summary>
        ///     <para>Initializes a new instance of the <see cref="BarCodeArticoloMGController" /> class.</para>
        /// </summary>
        /// <param name="disableRoutingConfiguration">true to avoid routes to be registered; otherwhise false.</param>
        internal BarCodeArticoloMGController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration)
        {
        }
    }
}
