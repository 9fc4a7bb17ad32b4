using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Layout
{
    /// <summary>
    /// Rappresenta uno Styles di layout per la griglia in tutti i suoi aspetti.
    /// </summary>
    public class GridLayoutItem : IGridLayoutItem
    {
        /// <summary>
        /// Both search filters and the stored settings record use these fixed names. Changing them
        /// would stop earlier saved layouts from matching the searches.
        /// </summary>
        private const string StoreComponentName = "GridLayoutItem";
        private const string StoreContextName = "GridLayoutData";

        /// <summary>
        /// Filtro di ricerca per BaseSearch.
        /// </summary>
        public static IComponentSettingsBaseSearchDescriptor BaseSearch
        {
            get
            {
                // Each access builds a new descriptor, so a caller can change the one it gets
                // without affecting other callers.
                return new ComponentSettingsBaseSearchDescriptor
                           {
                               ComponentName = StoreComponentName,
                               ContextName = StoreContextName
                           };
            }
        }

        /// <summary>
        /// Filtro di ricerca per subset.
        /// </summary>
        public static IComponentSettingsSearchDescriptor GroupSearch(int idGruppo)
        {
            // Same component and context as BaseSearch, narrowed to the layouts of one group.
            return new ComponentSettingsSearchDescriptor
                       {
                           ComponentName = StoreComponentName,
                           ContextName = StoreContextName,
                           IdGruppo = idGruppo
                       };
        }

        #region IGridLayoutItem

        /// <summary>
        /// Ottiene o imposta l'identificativo dalla cache.
        /// </summary>
        public int Id { get; set; }

        /// <summary>
        /// Ottiene o imposta l'etichetta dello Styles.
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        /// Ottiene o imposta la rappresentazione xml.
        /// </summary>
        public string Xml { get; set; }

        /// <summary>
        /// Ottiene se è una nuova riga. 
        /// </summary>
        public bool IsNew
        {
            get
            {
                // Id 0 marks a layout that has not been stored yet. It is passed unchanged into
                // the settings record.
                return this.Id == 0;
            }
        }

        #endregion IGridLayoutItem

        /// <summary>
        /// Ottiene se questo oggetto configurazione dello Styles ha colonne inizializzate.
        /// </summary>
        public bool IsEmpty
        {
            get
            {
                // A null or empty Xml both count as empty.
                return string.IsNullOrEmpty(this.Xml);
            }
        }

        #region Methods

        /// <summary>
        /// Crea un oggetto componente generico da utilizzare per la persistenza.
        /// </summary>
        /// <returns>Restituisce un oggetto <see cref="ComponentSettingsItemDescriptor" /> da utilizzare per la persistenza.</returns>
        public IComponentSettingsItemDescriptor ToComponentSettingsItem()
        {
            // The record takes the layout's Id, so a new item produces a record with Id 0. The
            // layout name becomes the item name and the Xml is stored as the serialized data.
            return new ComponentSettingsItemDescriptor(Id)
                     {
                         ComponentName = StoreComponentName,
                         ContextName = StoreContextName,
                         ItemName = this.Name,
                         SerializedData = Xml
                     };
        }

        #endregion 

        #region Override public

        /// <summary>
        /// Restituisce un oggetto <see cref="string" /> che rappresenta l'istanza corrente.
        /// </summary>
        /// <returns>A <see cref="string" /> that represents this instance.</returns>
        public override string ToString()
        {
            return string.Format("Id: {0}, Name: {1}", Id, Name);
        }

        /// <summary>
        /// Determina l'uguaglianza verificando i riferimenti degli oggetti.
        /// </summary>
        /// <param name="other">Oggetto da confrontare.</param>
        /// <returns><c>true</c> se gli oggetti sono uguali, altrimenti <c>false</c>.</returns>
        protected bool Equals(GridLayoutItem other)
        {
            // Equality uses Id only, so two unsaved items (both Id 0) are equal even when their
            // names and Xml differ.
            return Id.Equals(other.Id);
        }

        /// <summary>
        /// Determina se il tipo di istanza corrente è uguale all'oggetto passato come parametro confrontandone i riferimenti.
        /// </summary>
        /// <param name="obj">L'oggetto da comparare.</param>
        /// <returns><c>true</c> se gli oggetti sono uguali, altrimenti <c>false</c>.</returns>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            if (ReferenceEquals(this, obj))
            {
                return true;
            }

            // The runtime types must match exactly, so a derived item is never equal to a base
            // item with the same Id.
            if (obj.GetType() != GetType())
            {
                return false;
            }

            return Equals((GridLayoutItem)obj);
        }

        /// <summary>
        /// Restituisce il codice hash dell'istanza che sarà utilizzato negli algoritmi di hash e nelle strutture che elaborano hash.
        /// </summary>
        /// <returns>Codice hash in questo caso basato sullo <see cref="Id" />.</returns>
        public override int GetHashCode()
        {
            return Id.GetHashCode();
        }

        #endregion
    }
}
