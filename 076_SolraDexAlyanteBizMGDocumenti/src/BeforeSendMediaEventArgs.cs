using System;
using System.Collections;


namespace SolraDex.Alyante.Biz.MG_Documenti
{
    /// <summary>
    /// Rappresenta gli argomenti per l'evento Before send Media
    /// </summary>
    internal class BeforeSendMediaEventArgs : EventArgs
    {     
                        
        /// <summary>
        /// Cancel is only ever read and written here; the value passed to the constructor is the
        /// starting state a handler can overwrite.
        /// </summary>
        private bool _Cancel;
        
        
        private ICollection _Prm_Stampante;
        
        
        #region Costruttori di BeforeSendMediaEventArgs
        
        /// <summary>
        /// Costruttore di BeforeSendMediaEventArgs
        /// </summary>
        internal BeforeSendMediaEventArgs(bool Cancel, ICollection Prm_Stampante)
        {
            // Nothing here enforces a default; the raiser decides whether Cancel starts as true or
            // false.
            _Cancel = Cancel;
            
            // Stored as given, with no copy or null check, so a handler that changes this
            // collection changes the caller's instance too.
            _Prm_Stampante = Prm_Stampante;
        }
        #endregion		

        #region Proprietà di BeforeSendMediaEventArgs

        /// <summary>
        /// Recupera o imposta Cancel
        /// </summary>
        internal bool Cancel
        {
            get { return _Cancel; }
            set { _Cancel = value; }
        }
        
        
        /// <summary>
        /// Recupera o imposta Prm_Stampante
        /// </summary>
        internal ICollection Prm_Stampante
        {
            get { return _Prm_Stampante; }
            set { _Prm_Stampante = value; }
        }
        #endregion
        
    }
}
