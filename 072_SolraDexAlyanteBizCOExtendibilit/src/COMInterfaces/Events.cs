/*
 * Defines the delegates and event-argument classes behind the archiving component's .NET events.
 * Each args class stores the values the event sink received from COM. Every property has a public
 * setter, so a handler can change a value, and the sink then copies it back into the COM caller's
 * by-reference parameter.
 */
using System;
using SolraDex.Alyante.Biz;
using SolraDex.Alyante.CO_Extendibility;
namespace SolraDex.Alyante.Biz.CO_Extendibility.COMInterfaces
{
    /// <summary>
    /// Event delegates
    /// </summary>
    internal delegate void LoadingEventHandler(object sender, LoadingEventArgs e);
    /// <summary>
    /// Every delegate takes a sender plus its args class, matching the two-element object array the
    /// sink passes to RaiseEvent.
    /// </summary>
    internal delegate void PubblicazioneEffettuataEventHandler(object sender, PubblicazioneEffettuataEventArgs e);
    internal delegate void ShowArcErrorEventHandler(object sender, ShowArcErrorEventArgs e);
    internal delegate void ProtocolloChangedEventHandler(object sender, ProtocolloChangedEventArgs e);
    internal delegate void RequestLookupArchiviaEventHandler(object sender, RequestLookupArchiviaEventArgs e);
    /// <summary>
    /// Event data classes
    /// </summary>
    internal class LoadingEventArgs : global::System.EventArgs
    {
        /// <summary>
        /// Starts as the Start value COM supplied; the sink reads it again after handlers run.
        /// </summary>
        private bool _Start;
        public LoadingEventArgs(bool Start)
        {
            this._Start = Start;
        }

        public bool Start
        {
            get { return _Start; }
            set { _Start = value; }
        }
    
    }

    internal class PubblicazioneEffettuataEventArgs : global::System.EventArgs
    {
        /// <summary>
        /// long matches the ref long of the COM callback, so the value passes both ways without
        /// narrowing.
        /// </summary>
        private long _IdKnos;
        public PubblicazioneEffettuataEventArgs(long IdKnos)
        {
            this._IdKnos = IdKnos;
        }

        public long IdKnos
        {
            get { return _IdKnos; }
            set { _IdKnos = value; }
        }
    
    }

    internal class ShowArcErrorEventArgs : global::System.EventArgs
    {
        /// <summary>
        /// Held as a long number, exactly as the ShowArcError callback supplies it.
        /// </summary>
        private long _desc;
        public ShowArcErrorEventArgs(long desc)
        {
            this._desc = desc;
        }

        public long desc
        {
            get { return _desc; }
            set { _desc = value; }
        }
    
    }

    internal class ProtocolloChangedEventArgs : global::System.EventArgs
    {
        /// <summary>
        /// Stored as given, including null; the sink returns whatever this holds after handlers
        /// run.
        /// </summary>
        private string _prot;
        public ProtocolloChangedEventArgs(string prot)
        {
            this._prot = prot;
        }

        public string prot
        {
            get { return _prot; }
            set { _prot = value; }
        }
    
    }

    internal class RequestLookupArchiviaEventArgs : global::System.EventArgs
    {
        /// <summary>
        /// IndNum and EtichettaArchivia are independent; a handler may change one without the
        /// other, and the sink copies both back.
        /// </summary>
        private int _IndNum;
        private int _EtichettaArchivia;
        public RequestLookupArchiviaEventArgs(int IndNum, int EtichettaArchivia)
        {
            this._IndNum = IndNum;
            this._EtichettaArchivia = EtichettaArchivia;
        }

        public int IndNum
        {
            get { return _IndNum; }
            set { _IndNum = value; }
        }
    
        public int EtichettaArchivia
        {
            get { return _EtichettaArchivia; }
            set { _EtichettaArchivia = value; }
        }
    
    }


}
