// Stand-in for the VB6 COM server of the document archive (DMS: the KNOS / Archivia archives), found
// by its ProgId SELRIZA_ARCHELESOS.CLSHM_ARCHELESOS. The archive software is not rebuilt: this plain
// stand-in reports no archive installed (no KNOS, no Archivia, archiving and protocol off) and keeps
// the associations it is asked to confirm or remove (entity Guid -> entity code and document) in
// memory, so the callers in 072 (DMSService, through IComWrapper.CreateComObject) run. Members: those
// DMSService calls.
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace SELRIZA_ARCHELESOS
{
    [ProgId("SELRIZA_ARCHELESOS.CLSHM_ARCHELESOS")]
    public class CLSHM_ARCHELESOS : IDisposable
    {
        private static readonly Dictionary<string, string> Associations = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        /// <summary>The session's active interface, assigned by the COM bridge.</summary>
        public object ActiveInterface { get; set; }

        public string GUID { get; set; }

        public int Entita { get; set; }

        public string CodiceDocumento { get; set; }

        public string CodicePrimaNota { get; set; }

        public bool HasKnos { get { return false; } }

        public bool HasArchivia { get { return false; } }

        public bool ArchiviazioneAbilitata { get { return false; } }

        public bool WithProtocollo { get; set; }

        public short ModalitaProtocollo { get; set; }

        public bool HM40Enabled { get; set; }

        /// <summary>
        /// Keeps the association of the entity (GUID) with its entity code and document.
        /// </summary>
        public bool ConfermaArchiviazione(bool provienzaBO, bool Update)
        {
            if (String.IsNullOrEmpty(GUID) || Entita <= 0) return false;
            lock (Associations)
            {
                if (!Update && Associations.ContainsKey(GUID)) return false;
                Associations[GUID] = Entita + "|" + (CodiceDocumento ?? CodicePrimaNota ?? "");
            }
            return true;
        }

        /// <summary>
        /// Removes the association of the entity (GUID): false when it has none.
        /// </summary>
        public bool RimuoviAssociazione()
        {
            if (String.IsNullOrEmpty(GUID)) return false;
            lock (Associations) return Associations.Remove(GUID);
        }

        public void Dispose()
        {
            ActiveInterface = null;
        }
    }
}
