/*
 * After the base class loads the article list entity document, this code looks up the article's
 * description record by its code and writes the description into the document's current
 * description element. The search filters on the article code with empty option and language
 * values. If no record matches, the element keeps the value it was loaded with.
 */
namespace SolraDex.FenriVia.WFO.Managers
{
    using System.Linq;
    using System.Xml.Linq;
    using System.Xml.XPath;

    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.AlyCE.Common;

    using SolraDex.AlyCE.Biz;

    /// <summary>
    /// The articolo elenco manager.
    /// </summary>
    public class ArticoloElencoManager : BaseManager
    {
        /// <summary>
        /// The manager entity name.
        /// </summary>
        public const string ManagerEntityName = "ArticoloElenco";

        /// <summary>
        /// The manager root entity name.
        /// </summary>
        private const string ManagerRootEntityName = "ArticoloMG";

        /// <summary>
        /// The entity name.
        /// </summary>
        public override string EntityName
        {
            get { return ManagerEntityName; }
        }

        /// <summary>
        /// The root entity name.
        /// </summary>
        public override string RootEntityName
        {
            get { return ManagerRootEntityName; }
        }

        protected override void AfterGetEntity(ref XDocument xml)
        {
            base.AfterGetEntity(ref xml);

            var biz = new BizFactory().CreateBiz<IArticoloMGBiz>();
            var search = new SimpleSearchRequestInfo("DescrizioneArticoloMGSet", true, "CodArtMg66");
            // The path depends on the root name. For "ArticoloMG" it is
            // ENTITA/CHIAVE/ArticoloMG_CodiceArticoloMG. The element must exist, because reading
            // .Value on a null element throws.
            var xpathCodArt = string.Format("ENTITA/CHIAVE/{0}_{1}", ManagerRootEntityName, "CodiceArticoloMG");
            search.AddSearch("CodArtMg66", SearchComparer.Equal, xml.XPathSelectElement(xpathCodArt).Value);
            search.AddSearch("OpzioneMg5e", SearchComparer.Equal, string.Empty);
            search.AddSearch("LinguaMg52", SearchComparer.Equal, string.Empty);
            search.Paging.PageSize = 1;
            // Found before the search runs. It is only written when a record is returned.
            var descrizioneElement = xml.XPathSelectElement(string.Format("ENTITA/VALORI/{0}_CurrentDescription", ManagerRootEntityName));

            // SingleOrDefault yields null when nothing matches. It throws if the search returns
            // more than one row, and the page size of 1 keeps that to one.
            var result = (DescrizioneArticoloMG)biz.Search(search).SingleOrDefault();
            if (result != null)
            {
                descrizioneElement.Value = result.Descart;
            }
        }
    }
}
