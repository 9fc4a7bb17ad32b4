/*
 * BaseCliForManager fixed to TipoCf 1, so its reads and searches only reach records with that
 * TipoCf.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    using SolraDex.AlyCE.Services.Common;
    using SolraDex.Alyante.MG_TabelleModulo;

    //SolraDex.Alyante.ClienteFornitoreMGManager
    public class FornitoreManager : BaseCliForManager
    {
        internal const int Tipo = 1;
        protected override int TipoCf
        {
            get { return Tipo; }
        }

        /// <summary>
        /// Overrides the inherited rule so that Update no longer asks for COM support; only Insert
        /// and Inferiti do.
        /// </summary>
        public override bool ComSupportRequired(RequestContext context, System.Collections.Generic.IDictionary<string, object> @params)
        {
            switch (context)
            {
                case RequestContext.Insert:
                case RequestContext.Inferiti:
                    return true;
                default:
                    return false;
            }
        }
    }
}
