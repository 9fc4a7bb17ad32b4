/*
 * Handles an update of an AnagraficaGeneraleCO record. The base handler runs first. The method
 * then parses the JSON of changed properties into a string dictionary, reads the integer key from
 * the entity XML and loads the record through IAnagraficaGeneraleCOBiz. It applies the changes
 * with ApplyXmlChangesOnEntity and publishes the result. Any change pair the apply step yields
 * back is only logged as a warning. Bad JSON, a missing record or a failed publish each end in an
 * exception, so the caller never gets a silent partial update.
 */
using System;
using System.Collections.Generic;
using System.Xml.Linq;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.AlyCE.Biz;
using Newtonsoft.Json;
using SolraDex.AlyCE.DomainModel;
using System.Xml.XPath;

namespace SolraDex.FenriVia.WFO.Managers
{
    /// <summary>
    /// Manager registered under ManagerEntityName, whose entity XML carries the key of a
    /// ManagerRootEntityName record.
    /// </summary>
    public class AnagraficaGeneraleWFOManager : BaseWithEventsManager
    {
        public const string ManagerEntityName = "AnagraficaGeneraleWFO";
        public const string ManagerRootEntityName = "AnagraficaGeneraleCO";

        public override string EntityName
        {
            get { return ManagerEntityName; }
        }

        public override string RootEntityName
        {
            get
            {
                return ManagerRootEntityName;
            }
        }

        protected override void HandleAggiorna(XDocument entity, string jsonModifiedProperties)
        {
            // The base handler runs before the record is read, so its processing of the same XML
            // and JSON comes first.
            base.HandleAggiorna(entity, jsonModifiedProperties);

            var anagraficaGeneraleBiz = new BizFactory().CreateBiz<IAnagraficaGeneraleCOBiz>();

            // deserializzo le proprietà alterate in un dizionario
            var alteredProperties = JsonConvert.DeserializeObject<Dictionary<string, string>>(jsonModifiedProperties);
            // Newtonsoft returns null rather than throwing for input such as "null" or an empty
            // string, so this check catches that case; malformed JSON already throws inside
            // DeserializeObject.
            if (alteredProperties == null)
            {
                var message = string.Format("Invalid JSON '{0}'", jsonModifiedProperties);
                if (Logger.IsErrorEnabled())
                    Logger.Error(message);

                throw new ArgumentException(message, "jsonModifiedProperties");
            }

            // The key element name is "<root entity>_Codice", i.e. "AnagraficaGeneraleCO_Codice".
            // Renaming ManagerRootEntityName changes the XPath.
            var descKey = string.Format("{0}_{1}", ManagerRootEntityName, "Codice");
            // The key text must be an integer: "42" becomes Codice 42, while non-numeric text
            // makes Convert.ToInt32 throw FormatException.
            var entityKey = Convert.ToInt32(entity.XPathSelectElement("ENTITA/CHIAVE/" + descKey).Value);
            var key = new AnagraficaGeneraleCO.AnagraficaGeneraleCOKey
            {
                Codice = entityKey
            };

            if (Logger.IsDebugEnabled())
                Logger.Debug("Start reading entity with key {0}", key.ToString());

            // leggo il documento
            var anagraficaGenerale = anagraficaGeneraleBiz.Read(key);
            // A key that reads no record is reported as a bad argument on the entity, not as a
            // save failure.
            if (anagraficaGenerale == null)
                throw new ArgumentException(string.Format("Expected 'AnagraficaGenerale' with key='{0}' not found", key.ToString()), "entity");

            // applico le modifiche al documento
            foreach (var change in ApplyXmlChangesOnEntity(alteredProperties, anagraficaGenerale))
            {
                // Each pair the apply step returns is only logged with the record key, property
                // name and value; it does not stop the publish below.
                if (Logger.IsWarnEnabled())
                    Logger.Warn("L'aggiornamento di l'AnagraficaGenerale {0} proprietà {1}: '{2}' non è gestito dal relativo manager!", anagraficaGenerale.CurrentKey.ToString(), change.Key, change.Value);
            }

            // salvo
            if (!anagraficaGeneraleBiz.Publish(anagraficaGenerale))
            {
                // A failed publish is logged with the validation result and then thrown, so the
                // caller can tell that the update was not saved.
                if (Logger.IsWarnEnabled())
                    Logger.Warn("Pubblicazione entità AnagraficaGenerale con chiave {0} non riuscita! AnagraficaGenerale valido: {1}", anagraficaGenerale.CurrentKey.ToString(), anagraficaGenerale.Validate().ToString());

                throw new InvalidOperationException(string.Format("Pubblicazione entità AnagraficaGenerale con chiave {0} non riuscita!", anagraficaGenerale.CurrentKey.ToString()));
            }
        }
    }
}
