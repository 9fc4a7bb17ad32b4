namespace SolraDex.FenriVia.MG_TabelleModulo.Controllers
{
    using SolraDex.AlyCE.Services.Controllers;

    /// <summary>
    ///     <para>Contains the ConfezioneMGController type.</para>
    /// </summary>
    public class ConfezioneMGController : V1Controller
    {
        /// <summary>
        ///     <para>Initializes a new instance of the <see cref="ConfezioneMGController" /> class.</para>
        /// </summary>
        public ConfezioneMGController()
        {
        }

        /// <summary>
        ///     <para>Initializes a new instance of the <see cref="ConfezioneMGController" /> class.</para>
        /// </summary>
        /// <param name="disableRoutingConfiguration">true to avoid routes to be registered; otherwhise false.</param>
        internal ConfezioneMGController(bool disableRoutingConfiguration)
            : base(disableRoutingConfiguration)
        {
        }
    }
}
