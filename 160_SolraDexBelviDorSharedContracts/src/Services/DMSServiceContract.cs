/*
 * Declares the document-management operations on entities that carry a current publication, the
 * assembly and class names identifying its implementation, and the configuration it reports.
 */
using SolraDex.AlyCE.Shared.Contracts.DomainModel;

namespace SolraDex.AlyCE.Shared.Contracts.Services
{
    public interface IDMSServiceContract
    {
        /// <summary>
        /// Parameters go by ref, so an implementation may replace the caller's reference itself,
        /// not only change the object.
        /// </summary>
        void PublishDeferred(ref IWithPubblicazioneAttuale withPubblicazione);
        void LoadPublication(ref IWithPubblicazioneAttuale withPubblicazione);
        /// <summary>
        /// Unlike the other operations it reports its outcome as a bool.
        /// </summary>
        bool RemoveAssociation(ref IWithPubblicazioneAttuale withPubblicazione);
        DMSConfiguration GetDMSConfiguration(IWithPubblicazioneAttuale withPubblicazione);
        void SetProtocollo(ref IWithPubblicazioneAttuale withPubblicazione, string protocollo);
    }
    public static class DMSAssemblyInfo
    {
        public static string DMSAssemblyName = "SolraDex.Alyante.Biz.CO_Extendibility";
        public static string DMSClassName = "DMSService";
    }
    public class DMSConfiguration
    {
        public bool ArchiviazioneAbilitata { get; set; }
        public bool HasArchivia { get; set; }
        public bool HasKnos { get; set; }
        public bool WithProtocollo { get; set; }
        public int ModalitaProtocollo { get; set; }
        public bool HM40Enabled { get; set; }
        public int EntityCode { get; set; }
    }
}
