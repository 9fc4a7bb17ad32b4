using System;


namespace SolraDex.Alyante.Biz.MG_Documenti
{
    /// <summary>
    /// Rappresenta gli argomenti per l'evento Before send mail
    /// </summary>
    internal class BeforeSendMailEventArgs : EventArgs
    {     
                        
        /// <summary>
        /// Every field has a public setter, so handlers can rewrite subject, body, recipients and
        /// attachments before the mail goes out.
        /// </summary>
        private string _Oggetto;
        
        
        private string _Corpo;
        
        
        /// <summary>
        /// The To, CC and CCn recipients are also single strings each, with no parsing or
        /// validation in this class.
        /// </summary>
        private string _DestinatariA;
        
        
        private string _DestinatariCC;
        
        
        private string _DestinatariCCn;
        
        
        /// <summary>
        /// Attachments are held in a single string, not a list; whatever separates several entries
        /// is decided by the code that builds and reads these args.
        /// </summary>
        private string _Allegati;
        
        
        #region Costruttori di BeforeSendMailEventArgs
        
        /// <summary>
        /// Costruttore di BeforeSendMailEventArgs
        /// </summary>
        internal BeforeSendMailEventArgs(string Oggetto, string Corpo, string DestinatariA, string DestinatariCC, string DestinatariCCn, string Allegati)
        {
            // All six values are stored unchecked, so any of them may be null or empty as the
            // caller passed them.
            _Oggetto = Oggetto;
            
            _Corpo = Corpo;
            
            _DestinatariA = DestinatariA;
            
            _DestinatariCC = DestinatariCC;
            
            _DestinatariCCn = DestinatariCCn;
            
            _Allegati = Allegati;
        }
        #endregion		

        #region Proprietà di BeforeSendMailEventArgs

        /// <summary>
        /// Recupera o imposta Oggetto
        /// </summary>
        internal string Oggetto
        {
            get { return _Oggetto; }
            set { _Oggetto = value; }
        }
        
        
        /// <summary>
        /// Recupera o imposta Corpo
        /// </summary>
        internal string Corpo
        {
            get { return _Corpo; }
            set { _Corpo = value; }
        }
        
        
        /// <summary>
        /// Recupera o imposta DestinatariA
        /// </summary>
        internal string DestinatariA
        {
            get { return _DestinatariA; }
            set { _DestinatariA = value; }
        }
        
        
        /// <summary>
        /// Recupera o imposta DestinatariCC
        /// </summary>
        internal string DestinatariCC
        {
            get { return _DestinatariCC; }
            set { _DestinatariCC = value; }
        }
        
        
        /// <summary>
        /// Recupera o imposta DestinatariCCn
        /// </summary>
        internal string DestinatariCCn
        {
            get { return _DestinatariCCn; }
            set { _DestinatariCCn = value; }
        }
        
        
        /// <summary>
        /// Recupera o imposta Allegati
        /// </summary>
        internal string Allegati
        {
            get { return _Allegati; }
            set { _Allegati = value; }
        }
        #endregion
        
    }
}
