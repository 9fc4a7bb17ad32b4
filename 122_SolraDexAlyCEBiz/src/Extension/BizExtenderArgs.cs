namespace SolraDex.AlyCE.Biz.Extension
{
    using System.ComponentModel;

    using SolraDex.AlyCE.DomainModel;

    /// <summary>
    /// Argomenti standard per le azioni di estensibilità su entitet
    /// </summary>
    /// <typeparam name="T">Entity target</typeparam>
    public class BizExtenderArgs<T>:CancelEventArgs where T: BaseEntity
    {
        #region Fields

        private readonly T _targetEntity;

        #endregion

        #region Public Constructors
        
        public BizExtenderArgs(T targetEntity)
        {
            // The entity is set once and is read-only. Cancel comes from CancelEventArgs and
            // starts as false.
            _targetEntity = targetEntity;
        }

        #endregion

        #region Public Properties

        /// <summary>
        /// L'Entity target dell'estensibilità
        /// </summary>        
        public T Entity
        {
            get { return _targetEntity; }
        }

        #endregion
    }
}
