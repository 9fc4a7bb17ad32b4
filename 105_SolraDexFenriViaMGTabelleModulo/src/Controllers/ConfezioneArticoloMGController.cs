namespace SolraDex.FenriVia.MG_TabelleModulo.Controllers
{
    using SolraDex.AlyCE.Services.Controllers;

    /// <summary>
    ///     <para>Contains the ConfezioneArticoloMGController type.</para>
    /// </summary>
    public class ConfezioneArticoloMGController : BaseSearchController
    {
        /// <summary>
        ///     <para>Initializes a new instance of the <see cref="ConfezioneArticoloMGController" /> class.</para>
        /// </summary>
        public ConfezioneArticoloMGController()
        {
        }

        /// <summary>
        ///     <para>Initializes a new instance of the <see cref="ConfezioneArticoloMGController" /> class.</para>
        /// </summary>
        /// <param name="disableRoutingConfiguration">true to avoid routes to be registered; otherwhise false.</param>
        internal ConfezioneArticoloMGController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration)
        {
        }
    }
}
