/*
 * Fills a loaded article entity document with its stored description, and writes JSON-encoded
 * property changes back to the stored article. On read, documents whose VALORI section is empty
 * are returned unchanged. Otherwise the description record is looked up by the article code taken
 * from the document's key. On update, the changes are parsed into a string dictionary and the
 * article is read by company code and article code. The changes are then applied, the description
 * and state aliases are handled, and the article is published; a failed publish throws.
 */
namespace SolraDex.FenriVia.WFO.Managers
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Xml.Linq;
    using System.Xml.XPath;

    using Newtonsoft.Json;

    using SolraDex.Alyante.MG_TabelleModulo;
    using SolraDex.FenriVia.WFO.Common;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Dal;
    using SolraDex.AlyCE.Protocol;
    using SolraDex.AlyCE.Shared;

    /// <summary>
    /// The articolo wfo manager.
    /// </summary>
    public class ArticoloWFOManager : BaseWithEventsManager
    {
        /// <summary>
        /// The manager entity name.
        /// </summary>
        public const string ManagerEntityName = "ArticoloWFO";

        /// <summary>
        /// The manager root entity name.
        /// </summary>
        private const string ManagerRootEntityName = "ArticoloMG";

        /// <summary>
        /// Built once per instance as ENTITA/CHIAVE/ArticoloMG_CodiceArticoloMG. Both the read path
        /// and the update path take the article code from this element.
        /// </summary>
        private string XpathCodArt = string.Format("ENTITA/CHIAVE/{0}_{1}", ManagerRootEntityName, "CodiceArticoloMG");

        /// <summary>
        /// Gets the entity name.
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

            // A VALORI element with no children ends the method early, before the description
            // element lookup and the search. VALORI itself must be present, or HasElements is read
            // on null.
            if (!xml.XPathSelectElement("ENTITA/VALORI").HasElements)
            {
                return;                
            }

            var biz = new BizFactory().CreateBiz<IArticoloMGBiz>();
            var search = new SimpleSearchRequestInfo("DescrizioneArticoloMGSet", true, "CodArtMg66");
            // The search is keyed on the article code from the document, with empty option and
            // language values, and at most one row per page.
            search.AddSearch("CodArtMg66", SearchComparer.Equal, xml.XPathSelectElement(XpathCodArt).Value);
            search.AddSearch("OpzioneMg5e", SearchComparer.Equal, string.Empty);
            search.AddSearch("LinguaMg52", SearchComparer.Equal, string.Empty);
            search.Paging.PageSize = 1;
            var descrizioneElement = xml.XPathSelectElement(string.Format("ENTITA/VALORI/{0}_CurrentDescription", ManagerRootEntityName));

            // With no match the description element keeps its loaded value; otherwise it receives
            // the record's Descart text.
            var result = (DescrizioneArticoloMG)biz.Search(search).SingleOrDefault();
            if (result != null)
            {
                descrizioneElement.Value = result.Descart;
            }
        }

        /// <summary>
        /// The handle aggiorna.
        /// </summary>
        /// <param name="entity">
        /// The entity.
        /// </param>
        /// <param name="jsonModifiedProperties">
        /// The json modified properties.
        /// </param>
        /// <exception cref="ArgumentException">
        /// invalid argument
        /// </exception>
        protected override void HandleAggiorna(XDocument entity, string jsonModifiedProperties)
        {
            // Base processing runs first. All the article-specific work below happens only if it
            // returns without throwing.
            base.HandleAggiorna(entity, jsonModifiedProperties);

            var biz = new SolraDex.AlyCE.Biz.BizFactory().CreateBiz<IArticoloMGBiz>();

            // A payload such as {"ArticoloMG_CurrentDescription":"Text"} becomes a one-entry
            // dictionary. Input that deserializes to null, such as the literal null, is logged and
            // rejected.
            var items = JsonConvert.DeserializeObject<IDictionary<String, String>>(jsonModifiedProperties);
            if (items == null)
            {
                string message = string.Format("Invalid JSON '{0}'", jsonModifiedProperties);
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error(message);
                }

                throw new ArgumentException(message, "jsonModifiedProperties");
            }

            var codiceArticoloMG = entity.XPathSelectElement(XpathCodArt).Value;
            var company = this.Session.UserConfiguration.CompanyCode;
            // The session's company code is parsed with decimal.Parse, so non-numeric text throws
            // FormatException. The article code comes from the document's key element.
            var key = new ArticoloMG.ArticoloMGKey { Ditta = decimal.Parse(company), CodiceArticoloMG = codiceArticoloMG };
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("Start reading entity with key {0}", key);
            }

            // A null read means no article has this key. It stops the update before any change is
            // applied.
            var entityToUpdate = biz.Read(key);
            if (entityToUpdate == null)
            {
                throw new ArgumentException(string.Format("Expected 'ArticoloMG' with key='{0}' not found", key, "entity"));
            }

            // Of the pairs returned by ApplyXmlChangesOnEntity, only the description alias and the
            // state alias get extra handling here. Other keys are not touched again in this loop.
            foreach (var kvp in this.ApplyXmlChangesOnEntity(items, entityToUpdate))
            {
                if (string.Equals(string.Format("{0}_CurrentDescription", ManagerRootEntityName), kvp.Key))
                {
                    // The description is set by property name from the pair's value.
                    entityToUpdate.SetPropertyValue("CurrentDescription", kvp.Value);
                }
                else if (string.Equals(string.Format("{0}_{1}_{2}", ManagerRootEntityName, "StatoAttualeCO", "Guid"), kvp.Key))
                {
                    // The requested value is matched against the codes of the states available for
                    // this article. A match becomes the first state when none is set yet;
                    // otherwise it is passed to SetFlussoStato. With no match only a warning is
                    // logged and the update goes on.
                    var availableStati = new StatoManager().GetAvailableStates(entityToUpdate);
                    var newStatus = availableStati.FirstOrDefault(s => s.Code.Equals(kvp.Value));
                    if (newStatus != null)
                    {
                        if (entityToUpdate.StatoAttualeCO == null)
                        {
                            entityToUpdate.InitializeStatoAttuale(newStatus);
                        }
                        else
                        {
                            entityToUpdate.StatoAttualeCO.SetFlussoStato(newStatus);
                        }
                    }
                    else
                    {
                        if (Logger.IsWarnEnabled())
                        {
                            Logger.Warn("E' stato richiesto l'avanzamento di stato per l'ArticoloMG {0}, ma lo stato da impostare {1} non è tra quelli disponibili!", entityToUpdate.CurrentKey, kvp.Value);
                        }
                    }
                }
            }

            // A failed publish logs a warning with the validation result and then throws, so the
            // caller can tell that the update was not saved.
            if (!biz.Publish(entityToUpdate))
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Pubblicazione entità ArticoloMG con chiave {0} non riuscita! ArticoloMG valido: {1}", entityToUpdate.CurrentKey, entityToUpdate.Validate());
                }

                throw new InvalidOperationException(string.Format("Pubblicazione entità ArticoloMG con chiave {0} non riuscita!", entityToUpdate.CurrentKey));
            }
        }
    }
}
