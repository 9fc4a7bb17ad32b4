using System.Xml;
using System.Xml.Serialization;
using System.Configuration;

namespace SolraDex.AlyCE.Common.Configuration
{
    /// <summary>
    /// Fornisce un richiamo al SectionHandlert del framework.
    /// </summary>
    public class AlyCEConfigurationSectionHandler : IConfigurationSectionHandler
    {
        #region IConfigurationSectionHandler Members

        /// <summary>
        /// Restituisce un oggetto <see cref="AlyCEConfiguration"/>, 
        /// elaborato in base a quanto presente nel controller di configurazione,
        /// riferito alla sezione dell'elemento del framework.
        /// </summary>
        /// <param name="parent">Elemento Padre del nodo di configurazione</param>
        /// <param name="section">E' il nodo xml relativo alla configurazione del framework.</param>
        /// <returns>Ritorna un oggetto <see cref="AlyCEConfiguration"/>, che rappresenta il contenuto della configurazione.</returns>
        public object Create(object parent, object configContext, XmlNode section)
        {
            // The section is deserialized as AlyCEConfiguration, so its root must be the AlyCE
            // element in the namespace that type declares. Any other root makes Deserialize throw
            // InvalidOperationException. A new serializer is built on each call.
            XmlSerializer xmlSerializer = new XmlSerializer(typeof(AlyCEConfiguration));

            return xmlSerializer.Deserialize(new XmlNodeReader(section));
        }
        #endregion
    }
}
