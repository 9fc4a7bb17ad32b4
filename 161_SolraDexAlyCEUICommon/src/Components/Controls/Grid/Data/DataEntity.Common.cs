/*
 * Presents an in-memory entity collection as grid rows. PrepareData needs Grid set and runs in
 * order: a filter check that throws when the grid has filters, row creation with PropertyChanged
 * hooks, optional grouping, sorting, then the closing step. GetPage prepares data lazily on first
 * use. Columns and field metadata come from the descriptor of the first entity. Entity property
 * changes are routed back to the grid as cell changes.
 */
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Row;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data {
    [System.Obsolete("usare direttamente DataQuery con dati in memoria")]
    public class DataEntity : DataCommon, IData, System.ICloneable {
        /// <summary>
        /// Stays null until PrepareData runs, and each setup stage replaces it. GetAllRows and
        /// GetDatiAttuali return it directly, so before preparation they return null.
        /// </summary>
        protected IEnumerable<IRow> _datiAttuali;
        private IEntityCollection CollectionInizialeEntity { get; set; }

        /// <summary>
        /// Comes from the first entity only. It is null when the collection is null or empty, or
        /// when the first item is not a BaseEntity.
        /// </summary>
        private SolraDex.AlyCE.MetaData.Descriptors.IEntityDescriptor EntityDescriptor {
            get {
                if (this.CollectionInizialeEntity != null && this.CollectionInizialeEntity.Count > 0) {
                    var entity = this.CollectionInizialeEntity[0] as BaseEntity;
                    if (entity != null) {
                        return entity.CurrentEntityDescriptor;
                    }
                }

                return null;
            }
        }


        public DataEntity(IEntityCollection collectionInizialeEntity)
        {
            this.CollectionInizialeEntity = collectionInizialeEntity;
        }


        /// <summary>
        /// Counts the entities in the initial collection, whether or not data has been prepared.
        /// </summary>
        public override long Count() {
            return this.CollectionInizialeEntity.Count;
        }

        /// <summary>
        /// Linear scan of Rowids that assumes each value is a RowEntity and compares with Equals.
        /// Returns null when no row holds the entity.
        /// </summary>
        IRow GetRowByEntity(BaseEntity entityFind) {
            foreach (var pair in this.Rowids) {
                var rowentity = (RowEntity)pair.Value;
                if (rowentity.Entity.Equals(entityFind))
                {
                    return pair.Value;
                }
            }

            return null;
        }



        /// <summary>
        /// Any filter defined on the grid structure makes preparation throw
        /// NotImplementedException.
        /// </summary>
        protected void SetupFiltri() {
            if (this.Grid != null && this.Grid.Struttura.HasFilter())
            {
                throw new System.NotImplementedException("Filtri da implementare");
            }
        }

        /// <summary>
        /// Page 0 returns every row, and page n of 1 or more returns a slice. Example: with
        /// PageCountItem 20, page 3 skips 40 and takes 20, giving rows 41 to 60. A negative page
        /// throws.
        /// </summary>
        public override IList<IRow> GetPage(int page)
        {
            if(page < 0)
            {
                throw new System.ArgumentOutOfRangeException("page", page, "page non può essere negativo");
            }

            if (this._datiAttuali == null)
            {
                this.PrepareData(false);
            }

            var dati = this.GetDatiAttuali();
            if (page > 0)
            {
                dati = dati.Skip(this.PageCountItem * (page - 1)).Take(this.PageCountItem);
            }

            return dati.ToList();
        }
        
        public override void SetAutoLayout(GridLayout gridLayout, TMSGrid grid) {
            ColumnCollection cols = gridLayout.Cols;
            // Only columns whose field name is not already in the layout are added. In MultiBand
            // mode each new column goes to the band of its property's entity, otherwise to the
            // default band.
            foreach (DomainColum col in this.GetColumns()) {
                if (cols.GetColumnByFieldName(col.FieldName) == null) {
                    cols.Add(col);
                    if (grid.BandsMapping == TMSGrid.BandsAutoMapping.MultiBand) {
                        var descriptor = SolraDex.AlyCE.MetaData.Descriptors.LightDescriptorProvider.Instance.FindDescriptorsFromEntityName(col.PropertyDescriptor.EntityName);
                        col.Band = gridLayout.Bands.AddOrGet(descriptor);
                    } else {
                        col.Band = gridLayout.Bands.GetDefaultBand();
                    }
                }
            }
        }

        /// <summary>
        /// Lookup columns return their own value list. Other columns collect the distinct values
        /// over all rows, with null keyed as "", and the first row's display text wins for each
        /// key. Example: values 3, 3, null give the keys "3" and "".
        /// </summary>
        public override IDictionary<string, string> GetListValuesByColumn(BaseColumn col) {
            if (col.ColType == TMSGrid.ColumnType.Lookup) {
                return col.Values;
            } else {
                Dictionary<string, string> lista = new Dictionary<string, string>();
                foreach (IRow r in this.GetAllRows()) {
                    var value = r.GetValueByColumn(col);
                    var key = value == null ? "" : value.ToString();
                    if (!lista.ContainsKey(key)) {
                        lista.Add(key, r.GetDisplayValue(col));
                    }
                }

                return lista;
            }
        }

        /// <summary>
        /// Returns true whenever the field maps to a property or linked property; visibility is not
        /// checked here.
        /// </summary>
        public override bool HasFieldAndVisible(string fieldName)
        {
            var propertyDescriptor = GetPropertyByField(fieldName);
            return propertyDescriptor != null;
        }

        /// <summary>
        /// Returns "" when the field has no property or the property has no descriptions.
        /// </summary>
        public override string GetFieldDescription(string fieldName)
        {
            var propertyDescriptor = GetPropertyByField(fieldName);
            if(propertyDescriptor == null || propertyDescriptor.Descriptions == null)
            {
                return "";
            }

            return propertyDescriptor.Descriptions.Description;
        }

        /// <summary>
        /// Direct properties are searched before linked properties, and the first match wins.
        /// </summary>
        private SolraDex.AlyCE.MetaData.Descriptors.IPropertyDescriptor GetPropertyByField(string fieldName)
        {
            var prm = this.EntityDescriptor.Properties.FindByCol(fieldName);
            if (prm != null)
            {
                return prm;
            }
            
            prm = this.EntityDescriptor.PropertiesLinked.FindByCol(fieldName);
            if (prm != null)
            {
                return prm;
            }

            return null;
        }

        /// <summary>
        /// The collection is enumerated as BaseEntity. Row ids run from 1 in collection order, and
        /// every row starts at level 0.
        /// </summary>
        protected void SetupInit() {
            var dati = (IEnumerable<BaseEntity>)this.CollectionInizialeEntity;
            var id = 0L;
            var outList = new List<IRow>();
            foreach (var ent in dati) {
                var row = CreateRow(++id, ent, 0);
                outList.Add(row);
                // Any earlier subscription is removed first, so each further PrepareData keeps a
                // single handler on the same entity.
                ent.PropertyChanged -= OnPropertyChanged;
                ent.PropertyChanged += OnPropertyChanged;
            }

            _datiAttuali = outList;
        }

        /// <summary>
        /// The changed property name is matched to a grid column by field name. Changes to
        /// properties with no matching column, or made while no grid is set, are ignored.
        /// </summary>
        private void OnPropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs args) {
            var entity = sender as BaseEntity;
            if (entity != null && this.Grid != null)
            {
                var col = this.Grid.Columns.GetColumnByFieldName(args.PropertyName);
                if (col != null)
                {
                    var ent = entity;
                    var rowEntity = (RowEntity)GetRowByEntity(ent);
                    this.Grid.SetDataChange(rowEntity, col);
                }
            }
        }

        public override IEnumerable<IRow> GetAllRows() {
            return this._datiAttuali;
        }
        public override IEnumerable<IRow> GetDatiAttuali() {
            return this._datiAttuali;
        }

        /// <summary>
        /// Creates one DomainColum per direct property; linked properties get no column. The list
        /// is empty when there is no descriptor.
        /// </summary>
        private IList<DomainColum> GetColumns() {
            IList<DomainColum> columns = new List<DomainColum>();
            if (this.EntityDescriptor == null) {
                return columns;
            }
            foreach (SolraDex.AlyCE.MetaData.Descriptors.IPropertyDescriptor desc in this.EntityDescriptor.Properties) {
                var col = new DomainColum(desc);
                columns.Add(col);
            }

            return columns;
        }

        /// <summary>
        /// The stages run in this order, so grouping and sorting always work on freshly rebuilt
        /// rows. A missing grid stops everything before any rows are built.
        /// </summary>
        public override void PrepareData(bool dataChanged)
        {
            if (this.Grid == null)
            {
                throw new System.ArgumentNullException("griglia non settata");
            }

            SetupFiltri();

            SetupInit();

            SetupGrouped();
            
            SetupSort();
            
            SetupEnd();
        }

        /// <summary>
        /// Grouping replaces the row list, with ids restarting from 0 and -1 passed as the starting
        /// level.
        /// </summary>
        private void SetupGrouped()
        {
            if (this.Grid.IsGrouped())
            {
                var id = 0L;
                this._datiAttuali = this.GetDatiGroupedByRows(this._datiAttuali, -1, ref id);
            }
        }

        protected void SetupSort()
        {
            // The rows are materialized into a list before the sort runs.
            this._datiAttuali = SetupSortInternal(this._datiAttuali.ToList());
        }

        /// <summary>
        /// Rows can only wrap a BaseEntity; any other content throws ArgumentException.
        /// </summary>
        protected override IRow CreateRow(long id, object content, int level, string fieldgrouping = "") {
            var ent = content as BaseEntity;
            if (ent == null)
            {
                throw new System.ArgumentException("il contenuto della RowEntity deve essere un'entità valida  ");
            }
            return new RowEntity(id, ent, level, fieldgrouping );
            
        }
    }
}
