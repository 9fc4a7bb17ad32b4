using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Bands;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid
{
    /*
     * Rappresenta la collezione di colonne di una griglia. Implementa IEnumerable per
     * poter scorrere le colonne e trovare una colonna in particolare.
     */
    public class ColumnCollection : IEnumerable<BaseColumn>
    {
        /// <summary>
        ///  Collezione che contiene tutte le colonne della griglia.
        /// </summary>
        [DataMember]
        private readonly Dictionary<int, BaseColumn> _columns;

        /// <summary>
        /// Serve a verificare se non si sta nella cancellazione per evitare chiamate ricorsive.
        /// </summary>
        private int _idCancellazione;

        /// <summary>
        /// Costruttore della ColumnCollection
        /// </summary>
        public ColumnCollection()
        {
            _columns = new Dictionary<int, BaseColumn>();
        }

        /// <summary>
        /// Riferimento al padre, la griglia.
        /// </summary>
        [IgnoreDataMember]
        public TMSGrid Grid { get; internal set; }

        /// <summary>
        /// Stato di editabilita' della griglia
        /// </summary>
        private bool Editable
        {
            get { return Grid != null && Grid.Editable; }
        }


        /// <summary>
        /// Aggiunge una colonna e la aggancia alla collezione
        /// </summary>
        /// <param name="col">Colonna da aggiungere</param>
        /// <returns>Colonna aggiunta</returns>
        public BaseColumn Add(BaseColumn col)
        {
            // controlla che la colonna passata non sia nulla
            if (col == null)
                throw new ArgumentNullException("col");

            // se la colonna non ha un id gliene assegna uno nuovo
            if (col.Id == 0)
            {
                // Ids start at 1; 0 means "not assigned yet", and LastId is bumped before use.
                col.Id = ++LastId;
            }

            // se l'id è presente nella collezione lo sostituisce con un nuovo id e recupera l'ultimo id
            // il trucco di sostituire con un nuovo id cmq viene utilizzato solo in caso di collisione che 
            // si verifica quando si esegue l'apply di un layout vecchio che contiene id occupati dalle colonne 
            // della nuova stuttura di query. 
            if (_columns.ContainsKey(col.Id))
            {
                // On a collision the next id is rebuilt from the highest key in use, so LastId may
                // jump past ids that were assigned earlier.
                LastId = _columns.Keys.Max();
                col.Id = ++LastId;
            }

            // Dictionary.Add never overwrites here, because the id was made unique just above.
            _columns.Add(col.Id, col);
            col.Parent = this;
            return col;
        }

        /// <summary>
        /// restituisce o imposta l'ultimo id utilizzato nella collezione
        /// </summary>
        [DataMember]
        public int LastId { get; internal set; }

        /// <summary>
        /// Crea una colonna collegata a una proprietà di un descrittore e la aggiunge alla collezione
        /// </summary>
        /// <param name="propertyDescriptor">Descrittore al quale la colonna si deve agganciare</param>
        /// <returns>Colonna creata e aggiunta</returns>
        public BaseColumn Add(IPropertyDescriptor propertyDescriptor)
        {
            var col = new DomainColum(propertyDescriptor);
            return Add(col);
        }

        /// <summary>
        /// Crea una colonna collegata a una proprietà di un descrittore, aggiunge alla collezione
        /// e la assegna ad una banda.
        /// </summary>
        /// <param name="propertyDescriptor">Descrittore al quale la colonna si deve agganciare</param>
        /// <param name="band">Banda alla quale viene assegnata la colonna</param>
        /// <returns>Colonna creata e aggiunta</returns>
        public BaseColumn Add(IPropertyDescriptor propertyDescriptor, BaseBand band)
        {
            BaseColumn col = Add(propertyDescriptor);

            if (band != null)
            {
                col.Band = band;
            }

            return col;
        }

        /// <summary>
        /// Crea una colonna collegata a una proprietà di un descrittore e la aggiunge alla collezione
        /// </summary>
        /// <param name="propertyRelationDescriptor">Descrittore al quale la colonna si deve agganciare</param>
        /// <param name="band">Banda alla quale viene assegnata la colonna</param>
        /// <returns>Colonna creata e aggiunta</returns>
        internal BaseColumn Add(IRelationDescriptor propertyRelationDescriptor, BaseBand band = null)
        {
            string caption = propertyRelationDescriptor.Descriptions.ShortDescription;
            string propertyName = propertyRelationDescriptor.PrincipalNavigationPropertyName;

            // Relation columns are always text columns, and they are editable only when the grid
            // is editable at creation time.
            var col = new BaseColumn(caption, propertyName, TMSGrid.ColumnType.Text, Editable, band);
            return Add(col);
        }

        /// <summary>
        /// Crea una colonna collegata a un elemento di una query e la aggiunge alla collezione
        /// </summary>
        /// <param name="query">Elemento della query al quale la colonna si deve agganciare</param>
        /// <param name="baseBand">Banda alla quale viene assegnata la colonna</param>
        /// <returns>La BaseColumn creata</returns>
        public BaseColumn Add(QueryDescriptorSelectElement query, BaseBand baseBand = null)
        {
            return Add(new QueryColumn(query, baseBand));
        }

        /// <summary>
        /// Ricerca e restituisce una colonna in base al suo id. Null se non esiste.
        /// </summary>
        /// <param name="id">Id della colonna da cercare</param>
        /// <returns>Colonna trovata o null</returns>
        public BaseColumn GetColumnById(int id)
        {
            if (_columns.ContainsKey(id))
            {
                return _columns[id];
            }

            return null;
        }

        /// <summary>
        /// Ricerca e restituisce una colonna in base al nome della proprietà agganciata.
        /// </summary>
        /// <param name="name">Nome della proprietà agganciata alla colonna da cercare</param>
        /// <returns>Colonna trovata o null</returns>
        public BaseColumn GetColumnByFieldName(string name)
        {
            // Linear search that returns the first match; the order follows dictionary
            // enumeration, so with duplicate field names which column is returned is not defined.
            return _columns.Select(keyPairs => keyPairs.Value).FirstOrDefault(column => column.FieldName == name);
        }

        /// <summary>
        /// Restituisce un oggetto che permette di scorrere la collezione.
        /// </summary>
        public IEnumerator<BaseColumn> GetEnumerator()
        {
            return _columns.Values.GetEnumerator();
        }

        /// <summary>
        /// Ricerca e restituisce la colonna con l'id indicato
        /// </summary>
        /// <param name="key">Id della colonna</param>
        public BaseColumn this[int key]
        {
            get
            {
                // Unlike GetColumnById, an unknown key throws KeyNotFoundException.
                return _columns[key];
            }
            set
            {
                // The setter may replace an existing entry and takes the value's id from the key;
                // it does not update LastId.
                _columns[key] = value;
                value.Id = key;
                value.Parent = this;
            }
        }

        /// <summary>
        /// Restituisce il numero di colonne presenti nella collezione
        /// </summary>
        public int Count
        {
            get { return _columns.Count; }
        }

        /// <summary>
        /// Restituisce una rappresentazione testuale della collezione
        /// </summary>
        public override string ToString()
        {
            return string.Format("Numero Colonne: {0}", _columns.Count);
        }

        /// <summary>
        /// Restituisce le colonne che hanno una determinata band
        /// </summary>
        /// <param name="bandId">id della banda da ricercare</param>
        public IEnumerable<BaseColumn> GetColumnsByBandId(int bandId)
        {
            // Walks Grid.Columns rather than this collection, so Grid must be set first or a
            // NullReferenceException follows.
            return Grid.Columns.Where(c => c.BandId == bandId);
        }
        /// <summary>
        /// Restituisce un enumeratore dei vaori della colonna
        /// </summary>
        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        /// <summary>
        /// Rimuove una colonna dalla collezione
        /// </summary>
        /// <param name="col">Colonna da rimuovere</param>
        public void Remove(BaseColumn col)
        {
            if (col == null)
            {
                throw new ArgumentNullException("col");
            }

            // The guard stops Remove from being entered again while a removal is running, e.g.
            // through Grid.RemoveColumn.
            if (_idCancellazione != 0)
            {
                return;
            }

            // Setta la variabile con l'id della colonna che deve eliminare
            _idCancellazione = col.Id;

            // Elimina la colonna dalla collezione
            Remove(col.Id);

            // Only reset on normal return; if Remove(id) throws, later Remove(BaseColumn) calls
            // become no-ops.
            _idCancellazione = 0;
        }

        /// <summary>
        /// The grid is told to drop the column first, while it is still in the collection; an
        /// unknown id is ignored.
        /// </summary>
        public void Remove(int id)
        {
            // rimuove la colonna dalla griglia
            if (Grid != null && _columns.ContainsKey(id))
            {
                Grid.RemoveColumn(id);
            }

            // elimina la colonna dalla collezione
            _columns.Remove(id);
        }

        internal void ClearGenerateAutomatic()
        {
            // Resets ids to start again from 1 and also clears sorting and grouping that could
            // point at removed columns; Grid must not be null.
            _columns.Clear();
            LastId = 0;
            Grid.SortOrdering.Clear();            
            Grid.Group.Clear();
        }
    }
}
