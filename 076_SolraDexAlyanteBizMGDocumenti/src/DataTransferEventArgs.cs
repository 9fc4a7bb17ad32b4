using System;


namespace SolraDex.Alyante.Biz.MG_Documenti
{
    /// <summary>
    /// Rappresenta gli argomenti per l'evento Data transfer
    /// </summary>
    internal class DataTransferEventArgs : EventArgs
    {     
                        
        /// <summary>
        /// Typed as object so any payload can pass through; the receiver has to know the real type
        /// and cast it.
        /// </summary>
        private object _Data;
        
        
        #region Costruttori di DataTransferEventArgs
        
        /// <summary>
        /// Costruttore di DataTransferEventArgs
        /// </summary>
        internal DataTransferEventArgs(object Data)
        {
            _Data = Data;
        }
        #endregion		

        #region Proprietà di DataTransferEventArgs

        /// <summary>
        /// Recupera o imposta Data
        /// </summary>
        internal object Data
        {
            get { return _Data; }
            // A handler can replace the payload outright, and the raiser sees the new reference
            // after the event returns.
            set { _Data = value; }
        }
        #endregion
        
    }
}
