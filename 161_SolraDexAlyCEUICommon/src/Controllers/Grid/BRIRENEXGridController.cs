/*
 * Translates the state of a grid component into render actions and commands for a client-side
 * grid, and turns the events that grid raises back into changes on the component.
 * InternalCreateAddParts builds the initial "add" action from two parts. GetLayout supplies bands
 * and column definitions, and GetDataStoreWithSetting supplies the model, rows, paging range,
 * focus, filters and footer. Both parts push formats into one shared Metadati, which GetDecorators
 * serializes under "Format". ReceiveEvent dispatches incoming events by type, and events of type
 * "100" are dispatched again by their "c" attribute in RiceveCustomEvent. Many handlers change the
 * component and then call ReloadData, which rebuilds the data store and sends it as a "new"
 * command. The public Send methods push single updates through SendExecute.
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows.Input;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Bands;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Format;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Common.Controllers.Grid
{
    /// <summary>
    /// Controller for a BRIRENEXGrid: the component and broker are passed unchanged to the base
    /// controller, and every grid-specific member reaches the component through the Grid cast
    /// below.
    /// </summary>
    public class BRIRENEXGridController : BaseWithComplexController, IGridController
    {
        public BRIRENEXGridController(Components.BaseComponent component, IMessageBroker broker)
            : base(component, broker)
        {
        }

        /// <summary>
        /// Casts on every access, so a component of any other type raises InvalidCastException the
        /// first time a grid-specific member runs.
        /// </summary>
        private BRIRENEXGrid Grid
        {
            get { return (BRIRENEXGrid)Component; }
        }

        /// <summary>
        /// Yields every part produced by the base first, then exactly one "add" action of type
        /// "qgrid" whose parent is the component's complex id, so the grid is always emitted after
        /// what the base creates.
        /// </summary>
        protected override IEnumerable<VBRenderAction> InternalCreateAddParts()
        {
            foreach (var part in base.InternalCreateAddParts())
                yield return part;

            var comp = this.Grid;
            var addComponenent = new VBRenderAction(Component.Id.ToString())
                                     {
                                         Action = "add",
                                         Type = "qgrid",
                                         Parent = Component.ComplexId.ToString()
                                     };
            // Defaults are applied before the grid attributes below, so the grid-specific values
            // are set after them.
            AddDefaults(addComponenent);

            // Set Properties
            addComponenent.SetAttribute("vScrollerBuffSize", 1); // variabile dipendente dai css
            addComponenent.SetAttribute("PostInizio", false);//non gestiamo la pre-cancellazione
            // Boolean options such as Editable, AutoSearch and ShowGroupPanel are only written
            // when true; when false the attribute is omitted rather than sent as false. BandeHide
            // is the inverse: it is written, as true, only when PanelBands is false.
            if (comp.Editable)
                addComponenent.SetAttribute("Editable", comp.Editable);

            // A tree grid turns grouping off in both the treeGrid and grouping flags; every other
            // grid type only sets GroupEnable to true.
            if (comp.GridType == BRIRENEXGrid.GridTypes.Tree)
            {
                addComponenent.SetAttribute("treeGrid", true);
                addComponenent.SetAttribute("groupable", false);
                addComponenent.SetAttribute("GroupEnable", false);
            }
            else
                addComponenent.SetAttribute("GroupEnable", true);

            if (!string.IsNullOrEmpty(comp.Caption))
                addComponenent.SetAttribute("HeaderText", comp.Caption);
            if (comp.AutoSearch)
                addComponenent.SetAttribute("AutoSearch", comp.AutoSearch);
            if (comp.PanelGrouping)
                addComponenent.SetAttribute("ShowGroupPanel", comp.PanelGrouping);
            if (!comp.PanelBands)
                addComponenent.SetAttribute("BandeHide", (!comp.PanelBands));

            // One Metadati instance is shared by the layout pass (column formats) and the data
            // pass (row and cell formats), so everything collected while building this action ends
            // up in the single "Format" attribute below.
            var decorator = new Metadati();

            // Layout and data-store entries are copied key by key into the same attribute set as
            // the flags above.
            foreach (var part in GetLayout(comp, decorator))
            {
                addComponenent.SetAttribute(part.Key, part.Value);
            }

            foreach (var part in GetDataStoreWithSetting(comp, decorator))
            {
                addComponenent.SetAttribute(part.Key, part.Value);
            }

            //metadati
            addComponenent.SetAttribute("Format", GetDecorators(decorator));

            //add operazioni
            if (comp.IsOperation)
                addComponenent.SetAttribute("ops", new[] { "rowdblclick" });

            yield return addComponenent;
        }

        /// <summary>
        /// Returns a dictionary whose "recordset" always holds an object with "m" (model) and "d"
        /// (rows). When data is loaded and not suspended, a flat grid sends only the first visible
        /// rows and adds "inizio"/"fine" for the range still missing. For example, with 1000 rows
        /// and 50 returned, inizio is 51 and fine is 1000; with 30 rows and 30 returned, neither
        /// key is added. Grouped and tree grids send the current rows through GetDataGrouped.
        /// Focus, expansion, filters, filter bar and footer are added only when SuspendGetData is
        /// false.
        /// </summary>
        internal IDictionary<string, object> GetDataStoreWithSetting(BRIRENEXGrid component, Metadati metadati = null)
        {
            IDictionary<string, object> res = new Dictionary<string, object>();

            JObject dataStore;
            // Suspended, missing or empty data all fall to the else branch, which still sends
            // empty "m" and "d" arrays so the recordset shape never changes.
            if (!component.SuspendGetData && component.Data != null && !component.Data.IsEmpty())
            {
                var dataRecordSet = new JProperty("d");
                // The paged, flat path is taken only when the grid is neither grouped nor a tree;
                // all hierarchical data goes through the grouped builder.
                if (!component.IsGrouped() && component.GridType != BRIRENEXGrid.GridTypes.Tree)
                {
                    var dataNotGroupedParts = component.Data.GetFirstsVisibleRows();
                    dataRecordSet.Value = GetDataNotGrouped(dataNotGroupedParts, metadati);
                    long totaleDipendenze = component.Data.Count();
                    // The number actually sent is capped at the total row count, so the range keys
                    // are only produced when rows really remain beyond those sent.
                    long valoriDeiDati = Math.Min(dataNotGroupedParts.Count, totaleDipendenze);

                    if (totaleDipendenze > valoriDeiDati)
                    {
                        // Per ora gestiamo solo dopo,se ci servirà si può implementare il before
                        res["inizio"] = valoriDeiDati + 1;
                        res["fine"] = totaleDipendenze;
                    }
                }
                else
                {
                    // insertData is false here, so leaf rows nested under groups are sent as
                    // id-only placeholders and full values arrive later through row_need or onRC
                    // requests.
                    var dataGrouped = component.Data.GetDatiAttuali();
                    dataRecordSet.Value = GetDataGrouped(dataGrouped, false, metadati);
                }
                dataStore = new JObject();
                // The model is built from the same visible columns in the same order as each data
                // row, so positions in "m" and in every "r" array line up.
                dataStore.Add(new JProperty("m", GetModel(component)));
                dataStore.Add(dataRecordSet);
            }
            else
            {
                dataStore = new JObject();
                dataStore.Add(new JProperty("m", new JArray()));
                dataStore.Add(new JProperty("d", new JArray()));
            }

            res["recordset"] = dataStore;

            // Everything below describes view state (focus, expansion, filters, footer) and is
            // skipped entirely while data retrieval is suspended.
            if (!component.SuspendGetData)
            {
                // devo passare il registro per posizionare il fuoco della tastiera automatica
                if (component.RowFocused != null)
                    res["nodeFocus"] = component.RowFocused.Id;

                // Only the ExpandAllWhenSetData status produces the flag; other expand statuses
                // add nothing.
                if (component.RowExpandStatus == BRIRENEXGrid.ExpandStatus.ExpandAllWhenSetData)
                {
                    res["expandAll"] = 1;
                }

                //Filter
                if (component.Struttura.HasFilter() || component.Struttura.ColFiltered.Any())
                {
                    var filterCols = new JObject();
                    foreach (var col in component.Struttura.ColFiltered)
                    {
                        var filterStatus = GetFilterColStatus(col, false);
                        if (filterStatus.ContainsKey("VA"))
                            filterCols.Add(new JProperty(col.Id.ToString(), filterStatus["VA"]));
                    }
                    res["Filter"] = filterCols;
                }

                //Filter bar
                res["FilterBar"] = GetFiltri(component);

                //Footer
                if (component.ShowFooter)
                {
                    //Footer
                    res["Footer"] = GetFooter(component);
                }
            }

            return res;
        }

        /// <summary>
        /// Builds the footer object: "visible" is always true, and "columns" is added only when at
        /// least one column has a footer calculation other than None. Each entry comes from
        /// GetColumnFooter and is converted with JObject.FromObject.
        /// </summary>
        private JObject GetFooter(BRIRENEXGrid component)
        {
            var res = new JObject();
            res.Add(new JProperty("visible", true));
            var arrFooters = new JArray();
            foreach (var col in component.Columns.Where(c => c.Footer != GridFooterCalc.None))
            {
                var currentFooter = JObject.FromObject(GetColumnFooter(col));
                arrFooters.Add(currentFooter);
            }
            if (arrFooters.Any())
                res.Add(new JProperty("columns", arrFooters));
            return res;
        }

        /// <summary>
        /// Rebuilds the filter bar from the interface filters. Only SearchGroup entries are read,
        /// and inside them only SearchElement expressions whose PropertyName matches a column;
        /// anything else is skipped. Each kept element becomes an object with the column id, client
        /// operator code, encoded value and Type. Every element after index 0 also carries
        /// boolOperator. The returned "diplayText" is built separately from the filter
        /// descriptions.
        /// </summary>
        private IDictionary<string, object> GetFiltri(BRIRENEXGrid component)
        {
            IDictionary<string, object> resFilter = new Dictionary<string, object>();
            var filtri = new JArray();

            var descFilter = string.Empty;
            var struttura = component.Struttura;
            foreach (var filtro in struttura.FiltriInterfacciaCopy)
            {
                var filtroGruppo = filtro as SearchGroup;
                if (filtroGruppo != null)
                {
                    // Type depends on the index in ExpressionList, not on how many entries were
                    // emitted, so an element at index 1 is marked Second even when the element at
                    // index 0 was skipped.
                    for (var i = 0; i < filtroGruppo.ExpressionList.Count; i++)
                    {
                        var elemento = filtroGruppo.ExpressionList[i] as SearchElement;
                        if (elemento == null)
                            continue;
                        var col = component.Columns.GetColumnByFieldName(elemento.PropertyName);
                        if (col == null)
                            continue;

                        var filtri2 = new JObject();
                        filtri2.Add(new JProperty("Name", col.Id));
                        // The value is passed along with the comparer because a null value turns
                        // IsEqual and NotIsEqual into their dedicated client codes 2 and 3.
                        filtri2.Add(new JProperty("operator", GetFiltroComparerFromServerToClient(elemento.Comparer, elemento.Value)));
                        filtri2.Add(new JProperty("value", Encode(elemento.Value)));

                        var value = elemento.Value == null ? "NULL" : Encode(elemento.Value);
                        if (i > 0)
                        {
                            filtri2.Add(new JProperty("boolOperator", GetFiltroOperatorFromServerToClient(elemento.Operator)));
                            filtri2.Add(new JProperty("Type", "Second"));
                            descFilter = string.Format("{0} {1} ({2} {3} {4})", descFilter, elemento.Operator, Encode(col.Title),
                                                       Encode(SearchNode.GetFiltriComparerDescription(elemento.Comparer)), value);
                        }
                        else
                        {
                            filtri2.Add(new JProperty("Type", "First"));
                            descFilter = string.Format("({0} {1} {2})", Encode(col.Title), Encode(SearchNode.GetFiltriComparerDescription(elemento.Comparer)),
                                                       value);
                        }

                        filtri.Add(filtri2);
                    }
                }
            }
            // The display text starts with the description of the interface filters; additional
            // filters are appended after " And " only when the first part is non-empty, and the
            // whole string is encoded once at the end.
            var adDesc = new StringBuilder(struttura.FiltriInterfacciaCopy.GetDescription(component));
            var filtriAggiuntivi = struttura.FiltriAggiuntivi;
            if (filtriAggiuntivi != null && filtriAggiuntivi.Any())
            {
                if (adDesc.Length > 0)
                {
                    // and con spazio
                    adDesc.Append(" And ");
                }
                var descrizioneAdvanced = filtriAggiuntivi.GetDescription(component);
                adDesc.Append(descrizioneAdvanced);
            }
            resFilter["diplayText"] = Encode(adDesc.ToString());
            resFilter["filtri"] = filtri;
            return resFilter;
        }

        /// <summary>
        /// Builds the static part of the client grid: group panel flag, current groups, visible
        /// bands and visible column definitions ordered by Position. When a decorator and a
        /// ColsFormat delegate are both present, one column format is collected per visible column.
        /// SendLayout passes null here, so a regenerated layout collects no column formats.
        /// </summary>
        private IDictionary<string, object> GetLayout(BRIRENEXGrid component, Metadati decorator)
        {
            //The layout contains all static or semi static parameters necessary to the client side component to build its user interface.
            IDictionary<string, object> layout = new Dictionary<string, object>();

            //Group panel visibility
            if (component.PanelGrouping)
            {
                layout.Add("ShowGroupPanel", component.PanelGrouping);
            }

            //Groups
            if (component.Group.Any())
            {
                // Each group id is looked up as a column to get its title, so every group id must
                // match an existing column or the Title access throws.
                var groupsInfo = new JArray();
                foreach (var group in component.Group)
                {
                    groupsInfo.Add(new JObject(new JProperty("F", group), new JProperty("T", component.Columns.GetColumnById(group).Title)));
                }
                layout.Add("GroupList", groupsInfo);
            }

            //Bands
            var bands = new JArray();
            // A grid with columns but no bands gets a generated band added to the component
            // itself, so the change persists for later calls and this branch runs at most once per
            // grid.
            if (!component.Bands.Any() && component.Columns.Any())
            {
                if (Logger.IsInfoEnabled())
                    Logger.Info("NON dovrebbe mai succedere che una griglia ha colonne senza bande");
                component.Bands.Add(new BaseBand(string.Empty, "Banda Generata Automaticamente", BRIRENEXGrid.Position.None,
                                                 BRIRENEXGrid.TextAlign.Left));
            }

            // Only visible bands are sent, so the "visible" property in each entry is always true.
            // Lock and alignment enum names are sent lowercased.
            foreach (var band in component.Bands.Where(b => b.Visible))
            {
                var bandInfo = new JObject(
                    new JProperty("id", band.Id),
                    new JProperty("name", band.Title),
                    new JProperty("visible", band.Visible),
                    new JProperty("locked", band.Lock.ToString().ToLower()),
                    new JProperty("align", band.TextAlign.ToString().ToLower()),
                    new JProperty("clocked", band.ColumnBlock)
                    );
                bands.Add(bandInfo);
            }
            layout.Add("Bande", bands);

            //Columns
            var cols = new JArray();
            // Definitions are sent in Position order, while row data and the model use the
            // collection order of visible columns; the client matches them by column id.
            foreach (var col in component.Columns.Where(c => c.Visible).OrderBy(c => c.Position))
            {
                cols.Add((GetColumnStructure(col, component)));
                if (decorator != null)
                {
                    if (component.ColsFormat != null)
                    {
                        decorator.ColsFormats.Add(component.ColsFormat(col));
                    }
                }
            }
            layout.Add("Definition", cols);

            return layout;
        }

        /// <summary>
        /// Encodes one column with short keys. "f" (id), "n" (encoded title), "w" (width) and "b"
        /// (band id) are always present. "s" is the uppercased sort name and is added only when
        /// sorted. "a" and "ha" are added only when not None. "e" is added only when both the grid
        /// and the column are editable. "ct" describes the column type: Text columns get none, and
        /// any type without a case gets the ColType value itself.
        /// </summary>
        private JObject GetColumnStructure(BaseColumn column, BRIRENEXGrid grid)
        {
            var res = new JObject(
                new JProperty("f", column.Id),
                new JProperty("n", Encode(column.Title)),
                new JProperty("w", column.Width),
                new JProperty("b", column.BandId)
                );
            if (column.Sort != BRIRENEXGrid.Sort.None)
                res.Add(new JProperty("s", column.Sort.ToString().ToUpper()));
            if (column.TextAlign != BRIRENEXGrid.TextAlign.None)
                res.Add(new JProperty("a", column.TextAlign));
            if (column.HeaderAlign != BRIRENEXGrid.TextAlign.None)
                res.Add(new JProperty("ha", column.HeaderAlign));
            if (column.Editable && grid.Editable)
                res.Add(new JProperty("e", column.Editable));

            switch (column.ColType)
            {
                case BRIRENEXGrid.ColumnType.Lookup:
                    var lookUpCol = new JObject();
                    lookUpCol.Add(new JProperty("type_num", column.ColType));
                    var valoriLookup = new JArray();
                    // Every lookup pair is sent with both key and text encoded, as "id" and "v",
                    // in the dictionary's enumeration order.
                    foreach (var val in column.Values)
                    {
                        var currentVal = new JObject(
                            new JProperty("id", Encode(val.Key)),
                            new JProperty("v", (Encode(val.Value))));
                        valoriLookup.Add(currentVal);
                    }
                    lookUpCol.Add(new JProperty("values", valoriLookup));
                    res.Add(new JProperty("ct", lookUpCol));
                    break;
                case BRIRENEXGrid.ColumnType.Check:
                    var checkCol = new JObject();
                    checkCol.Add(new JProperty("type_num", column.ColType));
                    // Check columns always declare "1" as the checked value, which matches the 0/1
                    // values written by the check toggling in RiceveCellCall. The check-all header
                    // is offered only when the grid and the column are editable and
                    // CheckAllEnabled is set, starting from CheckAllStatus.
                    checkCol.Add(new JProperty("checkedValue", "1"));
                    if (grid.Editable && column.Editable && column.CheckAllEnabled)
                    {
                        checkCol.Add(new JProperty("check_all", true));
                        checkCol.Add(new JProperty("startvalue", column.CheckAllStatus));
                    }
                    res.Add(new JProperty("ct", checkCol));
                    break;
                case BRIRENEXGrid.ColumnType.Image:
                    var imgsVal = GetImageList(column.ImageList);
                    var imgCol = new JObject();
                    imgCol.Add(new JProperty("type_num", column.ColType));
                    imgCol.Add(new JProperty("values", imgsVal));
                    // "is_op" is written only when clicking the image counts as an operation;
                    // otherwise the key is omitted.
                    if (column.ClickImageInOperation)
                        imgCol.Add(new JProperty("is_op", column.ClickImageInOperation));
                    res.Add(new JProperty("ct", imgCol));
                    break;
                case BRIRENEXGrid.ColumnType.Text:
                    break;
                default:
                    res.Add(new JProperty("ct", column.ColType));
                    break;
            }
            return res;
        }

        /// <summary>
        /// Converts an image dictionary into client entries whose key serves as both index and tag
        /// and whose value becomes a small-size URL through Utils.ImageUrl.
        /// </summary>
        private JArray GetImageList(IDictionary<string, string> imageSource)
        {
            var imageListArray = new JArray();
            foreach (var iso in imageSource)
            {
                var img = new JObject();
                img.Add(new JProperty("idx", iso.Key));
                img.Add(new JProperty("tag", iso.Key));
                img.Add(new JProperty("img", Utils.ImageUrl(iso.Value, ImageDimension.Small)));
                imageListArray.Add(img);
            }
            return imageListArray;
        }

        /// <summary>
        /// Serializes rows that may be group headers. Each row becomes an object with "r", and
        /// grouping rows also get "c". A grouping row's "r" is its full data in a tree grid;
        /// otherwise it is [id, 1, encoded group text]. Its children are sent only for Full data
        /// load, and any other load type gets an empty "c" array. Formats are collected only for
        /// non-grouping rows at this level, because the tree header path and GetDataGroupedChildren
        /// call GetRowData without the Metadati.
        /// </summary>
        private JArray GetDataGrouped(IEnumerable<IRow> rows, bool insertData, Metadati metadati)
        {
            var r = new JArray();
            foreach (var row in rows)
            {
                var childrenArr = new JObject();
                if (row.IsGrouping())
                {
                    JArray firstChildrenArr;
                    if (Grid.GridType == BRIRENEXGrid.GridTypes.Tree)
                    {
                        //group text is random
                        firstChildrenArr = GetRowData(row, Grid);
                    }
                    else
                    {
                        // The group text comes from the column whose field name equals the row's
                        // FieldGrouping; for example, row 7 grouped on a field shown as "North"
                        // gives [7, 1, "North"].
                        firstChildrenArr = new JArray { row.Id, 1, Encode(row.GetGroupText(Grid.Columns.GetColumnByFieldName(row.FieldGrouping))) };
                    }
                    childrenArr.Add(new JProperty("r", firstChildrenArr));
                    // The empty "c" array keeps the key present so the client still treats the row
                    // as a parent whose children can be requested later.
                    if (Grid.Data.GridDataLoad == BRIRENEXGrid.DataLoad.Full)
                    {
                        // se LoadType non è il Full devo inviare un JArray vuoto. mi serve il tag c per il lenght.
                        childrenArr.Add(GetDataGroupedChildren(row, insertData));
                    }
                    else
                    {
                        childrenArr.Add(new JProperty("c", new JArray()));
                    }
                }
                else
                {
                    var secondChildrenArr = GetRowData(row, Grid, metadati);
                    childrenArr.Add(new JProperty("r", secondChildrenArr));
                }

                r.Add(childrenArr);
            }
            return r;
        }

        /// <summary>
        /// Recursively builds the "c" property for a parent. A nested grouping row is sent as just
        /// [id] followed by its own "c". A leaf row gets full display values when insertData is
        /// true, otherwise the placeholder [id, 0]. The recursion depth equals the group nesting
        /// depth, and no formats are collected here.
        /// </summary>
        private JProperty GetDataGroupedChildren(IRow parent, bool insertData)
        {
            var r = new JArray();
            foreach (var row in parent.Children)
            {
                var childrenArr = new JObject();
                if (row.IsGrouping())
                {
                    var returnedRow = new JArray() { row.Id };
                    childrenArr.Add(new JProperty("r", returnedRow));
                    childrenArr.Add(GetDataGroupedChildren(row, insertData));
                }
                else
                {
                    var returnedRow = insertData ? GetRowData(row, Grid) : GetRowDataEmpty(row, false);
                    childrenArr.Add(new JProperty("r", returnedRow));
                }

                r.Add(childrenArr);
            }
            return new JProperty("c", r);
        }

        /// <summary>
        /// Wraps each row of a flat grid as {"r": row data}, collecting row and cell formats into
        /// the optional Metadati.
        /// </summary>
        private JArray GetDataNotGrouped(IList<IRow> record, Metadati metadati = null)
        {
            var grid1 = Grid;
            var recordsArr = new JArray();
            foreach (var row in record)
            {
                var rowArr = new JObject();

                var currentRow = GetRowData(row, grid1, metadati);

                rowArr.Add(new JProperty("r", currentRow));
                recordsArr.Add(rowArr);
            }
            return recordsArr;
        }

        /// <summary>
        /// Builds [id, 1, value...] with one encoded display value per visible column in collection
        /// order, matching GetModel. For example, visible columns 3 and 5 give the model ["qkid",
        /// "iL_i", 3, 5] and a row [42, 1, "a", "b"]. With a Metadati, the RowsFormat result for
        /// the row is added, and each non-null CellsFormat result is added per cell.
        /// </summary>
        private JArray GetRowData(IRow row, BRIRENEXGrid component, Metadati metadati = null)
        {
            var newRow = GetRowDataEmpty(row, true);
            if (metadati == null)
            {
                foreach (var col in component.Columns.Where(c => c.Visible))
                {
                    newRow.Add(Encode(row.GetDisplayValue(col)));
                }
            }
            else
            {
                if (component.RowsFormat != null)
                {
                    metadati.RowsFormats.Add(component.RowsFormat(row));
                }
                foreach (var col in component.Columns.Where(c => c.Visible))
                {
                    newRow.Add(Encode(row.GetDisplayValue(col)));
                    // Cell formats are optional per column; a delegate that returns null adds
                    // nothing for that cell.
                    if (col.CellsFormat != null)
                    {
                        var cellFormat = col.CellsFormat(new Cell(row, col));
                        if (cellFormat != null)
                        {
                            metadati.CellsFormats.Add(cellFormat);
                        }
                    }
                }
            }

            return newRow;
        }

        /// <summary>
        /// The second element is 1 for a row carrying values and 0 for an id-only placeholder whose
        /// values still have to be fetched.
        /// </summary>
        private JArray GetRowDataEmpty(IRow row, bool isFull)
        {
            return new JArray { row.Id, isFull ? 1 : 0 };
        }

        /// <summary>
        /// The model always begins with two fixed entries that line up with the id and full/empty
        /// flag at the start of each row array, followed by the visible column ids.
        /// </summary>
        private JArray GetModel(BRIRENEXGrid grid)
        {
            var modelsArr = new JArray { "qkid", "iL_i" };
            foreach (var col in grid.Columns.Where(c => c.Visible))
            {
                modelsArr.Add(col.Id);
            }

            return modelsArr;
        }

        /// <summary>
        /// Dispatches a client event by its type. Focus, clicks and key events go to component
        /// methods or the base. Type "100" carries a named grid event in attribute "c". MouseDown
        /// is accepted and ignored. Any other type throws ArgumentException.
        /// </summary>
        protected override void ReceiveEvent(VBRenderAction vbr)
        {
            var comp = (BRIRENEXGrid)Component;

            switch (vbr.Type)
            {
                case "GotFocus":
                    comp.OnGotFocus();
                    break;
                case GridEvents.RowClick:
                    RiceveRowClick(vbr, comp);
                    break;
                case GridEvents.RowDblClick:
                    RiceveClickDouble(vbr, comp);
                    break;
                case GridEvents.MouseUp:
                    // da Web dobbiamo inviare il mouse up per fare apparire il cotextual menu
                    // da desktop il mouse up non va bene gestirlo così
                    // lasciamo comunque aperta la porta perch magari in futuro volessimo gestirlo anche da dekstop
                    RiceveClickRight(vbr, comp);
                    // The menu target must be set on the component before the event is rewritten
                    // as "ClickMenu" and passed to the base, which then raises the menu for that
                    // target.
                    vbr.Type = "ClickMenu";
                    base.ReceiveEvent(vbr);
                    break;
                case "KeyEvent":
                    base.ReceiveEvent(vbr); // fa il property changed e scatena la key event
                    break;
                case "100":
                    {
                        // ListIndex is the one custom event left to the base controller; every
                        // other name goes to the grid's own handler.
                        var par = (string)vbr.GetAttribute("c");
                        if (par == "ListIndex")
                        {
                            base.ReceiveEvent(vbr);
                            break;
                        }
                        RiceveCustomEvent(vbr, par, comp);
                        break;
                    }
                case GridEvents.MouseDown:
                    // esiste, ma per adesso non gestiamo altro controllo desktop
                    break;
                default:
                    throw new ArgumentException(string.Format("Evento non gestito: {0}", vbr.Type));
            }
        }

        /// <summary>
        /// Routes a named grid event. Every event except FiltraReset expects attribute "p" to be a
        /// string-keyed dictionary, and the cast fails if it is missing or of another type.
        /// ColChange, RowExpand, RowCollapse and ColLookClose are accepted without action, and
        /// unknown names throw NotImplementedException.
        /// </summary>
        private void RiceveCustomEvent(VBRenderAction vbr, string attribute, BRIRENEXGrid component)
        {
            IDictionary<string, object> dictionary = null;
            if (attribute != GridEvents.FiltraReset)
            {
                dictionary = (IDictionary<string, object>)vbr.GetAttribute("p");
            }
            switch (attribute)
            {
                case GridEvents.TopRowChange:
                    RiceveRowTopAndLastChange(dictionary, component);
                    break;
                case GridEvents.RowNeed:
                    RiceveRowNeed(dictionary, component);
                    break;
                case GridEvents.Group:
                    RiceveGroup(dictionary, component);
                    break;
                case GridEvents.EditStart:
                    RiceveEditStart(dictionary, component);
                    break;
                case GridEvents.EditEnd:
                    RiceveEditEnd(dictionary, component);
                    break;
                case GridEvents.Order:
                    RiceveOrder(dictionary, component);
                    break;
                case GridEvents.CellCall:
                    RiceveCellCall(dictionary, component);
                    break;
                case GridEvents.ColumnDnd:
                    RiceveColDnd(dictionary, component);
                    break;
                case GridEvents.ResizeCol:
                    RiceveColResize(dictionary, component);
                    break;
                case GridEvents.Filtra:
                    RiceveColFiltro(dictionary, component);
                    break;
                case GridEvents.FiltraReset:
                    RiceveFiltroReset(component);
                    break;
                case GridEvents.FilterSave:
                    RiceveFiltroPersonalizzato(dictionary, component);
                    break;
                case GridEvents.HeaderClickFilter:
                    RiceveFiltroHeaderClick(dictionary, component);
                    break;
                case GridEvents.HeaderDoubleClick:
                    RiceveHeaderClickDouble(dictionary, component);
                    break;
                case GridEvents.OnRC:
                    RiceveRowChilds(dictionary, component);
                    break;
                case GridEvents.HeaderCall:
                    RiceveHeaderClick(dictionary, component);
                    break;
                case GridEvents.ColChange:
                case GridEvents.RowExpand:
                case GridEvents.RowCollapse:
                case GridEvents.ColLookClose:
                    break;
                case GridEvents.RowMissing:
                    RiceveRowMissing(dictionary, component);
                    break;
                default:
                    throw new NotImplementedException(string.Format("Evento griglia {0} non implementato", attribute));
            }
        }

        /// <summary>
        /// Header click on a check column: when the grid and the column are both editable, it flips
        /// CheckAllStatus and writes the new boolean to every row through Data.SetEdited; for other
        /// columns nothing happens. An unknown column id throws ArgumentNullException.
        /// </summary>
        private void RiceveHeaderClick(IDictionary<string, object> dictionary, BRIRENEXGrid component)
        {
            var columnId = GetIntFromString(dictionary["C"].ToString());
            var column = component.Columns.GetColumnById(columnId);
            if (column == null)
                throw new ArgumentNullException(string.Format("riga padre mancante {0}", columnId));

            if (column.ColType == BRIRENEXGrid.ColumnType.Check && component.Editable && column.Editable)
            {
                column.CheckAllStatus = !column.CheckAllStatus;
                var valSet = column.CheckAllStatus;
                foreach (var currentRow in component.Data.GetAllRows())
                {
                    component.Data.SetEdited(currentRow, column, valSet);
                }
            }
        }

        /// <summary>
        /// Answers a request for a row's children: it serializes them with full data (insertData
        /// true) and sends "addRowChilds" with the parent id and recordset. The formats collected
        /// while building them follow in a separate "UpdateFormat", so the rows exist when their
        /// formats arrive. An unknown parent id throws.
        /// </summary>
        private void RiceveRowChilds(IDictionary<string, object> dictionary, BRIRENEXGrid component)
        {
            var rowId = GetIntFromString(dictionary["rowid"].ToString());
            var row = component.Data.GetRowById(rowId);
            if (row == null)
                throw new ArgumentNullException(string.Format("riga padre mancante {0}", rowId));
            var decorator = new Metadati();
            IDictionary<string, object> addRowParent = new Dictionary<string, object>();
            addRowParent.Add("m", GetModel(component));
            addRowParent.Add("d", GetDataGrouped(row.Children, true, decorator));
            IDictionary<string, object> dictionary1 = new Dictionary<string, object>
                                                          {
                                                              {"rowid", row.Id},
                                                              {"recordset", addRowParent}
                                                          };
            SendExecute("addRowChilds", dictionary1);
            dictionary1 = new Dictionary<string, object>
            {
                {"Format", GetDecorators(decorator)}
            };
            SendExecute("UpdateFormat", dictionary1);
        }

        /// <summary>
        /// Records the visible window: "r" is the top row id and "l" the last. Without "l", the
        /// last row is estimated as 20 rows from the top, capped at RowTotal; for example, top 100
        /// with 110 rows gives min(119, 110) = 110. Both ids are resolved to rows and passed to
        /// SetGridView.
        /// </summary>
        private void RiceveRowTopAndLastChange(IDictionary<string, object> dictionary, BRIRENEXGrid component)
        {
            long rowId = GetIntFromString(dictionary["r"].ToString());
            var rowTop = component.Data.GetRowById(rowId);
            long rowLast;
            if (dictionary.ContainsKey("l"))
            {
                rowLast = GetIntFromString(dictionary["l"].ToString());
            }
            else
            {
                if (Logger.IsInfoEnabled())
                    Logger.Info("Non hai il javascript aggiornato, non è stato possibile prendere l'ultima riga visibile, calcolo approssimativo");
                rowLast = Math.Min(rowId + 20 - 1, component.RowTotal);
            }
            var rowLastInt = component.Data.GetRowById(rowLast);

            component.SetGridView(rowTop, rowLastInt);
        }

        /// <summary>
        /// Only checks that the column and row named by "colid" and "rowid" exist, throwing
        /// ArgumentNullException otherwise; no state is changed when editing starts.
        /// </summary>
        private void RiceveEditStart(IDictionary<string, object> dictionary, BRIRENEXGrid component)
        {
            var colId = GetIntFromString(dictionary["colid"].ToString());
            var column = component.Columns.GetColumnById(colId);
            if (column == null)
                throw new ArgumentNullException(string.Format("colonna mancante {0}", colId));
            var rowId = GetIntFromString(dictionary["rowid"].ToString());
            var row = component.Data.GetRowById(rowId);
            if (row == null)
                throw new ArgumentNullException(string.Format("riga mancante {0}", rowId));
        }

        /// <summary>
        /// Opens the component's filter for the column in "c"; an unknown column throws.
        /// </summary>
        private void RiceveFiltroHeaderClick(IDictionary<string, object> dictionary, BRIRENEXGrid component)
        {
            var colId = GetIntFromString(dictionary["c"].ToString());
            var column = component.Columns.GetColumnById(colId);
            if (column == null)
                throw new ArgumentNullException(string.Format("colonna mancante {0}", colId));
            component.OpenFilter(column);
        }

        /// <summary>
        /// Auto-fits a column on header double-click. The width is the longer of the title length
        /// and the longest value string, times the pixel width of one character at the current font
        /// size. For example, a 5-character title, a 12-character longest value and 7 px per
        /// character give 84. The new width is stored and sent as "colwidth".
        /// </summary>
        private void RiceveHeaderClickDouble(IDictionary<string, object> dictionary, BRIRENEXGrid component)
        {
            var colId = GetIntFromString(dictionary["c"].ToString());
            var column = component.Columns.GetColumnById(colId);
            if (column == null)
                throw new ArgumentNullException(string.Format("colonna mancante {0}", colId));

            //leggo la costante per calcolarmi i
            var charPxPollice = Utils.GetCharPixelFromPolyedroFontSize(Utils.GetFontSize());
            column.Width = Math.Max(column.Title.Length, component.Data.GetMaxStringLength(column)) * (charPxPollice);

            var dictionary1 = new Dictionary<string, object>
                                     {
                                         {"C", column.Id},
                                         {"W", column.Width}
                                     };
            SendExecute("colwidth", dictionary1);
        }

        private void RiceveColResize(IDictionary<string, object> dictionary, BRIRENEXGrid component)
        {
            // TryGetColumnId yields 0 for a missing or unparsable id, and that case ends the
            // handler silently instead of throwing.
            var colId = TryGetColumnId(dictionary["C"].ToString());
            if (colId == 0)
            {
                // se non passo l'id della colonna non faccio niente
                return;
            }
            var column = component.Columns.GetColumnById(colId);
            if (column == null)
                throw new ArgumentNullException(string.Format("colonna mancante {0}", colId));
            // Zero is accepted and only negative widths are rejected; the width is stored on the
            // column without any message sent back.
            var width = GetIntFromString(dictionary["W"].ToString());
            if (width < 0)
                throw new ArgumentOutOfRangeException(string.Format("Larghezza colonna negativa {0}", width));
            column.Width = width;
        }

        /// <summary>
        /// Replaces the column's filters with the list in "Fil", which must be a List&lt;object&gt;
        /// of dictionaries. The first entry becomes the first condition, and each later one is
        /// added with the logical operator from its boolOperator (0 And, 1 Or). The value is passed
        /// by reference so the comparer conversion can null or coerce it before it is stored. The
        /// data is reloaded afterwards.
        /// </summary>
        private void RiceveFiltroPersonalizzato(IDictionary<string, object> dictionary, BRIRENEXGrid component)
        {
            var colId = GetIntFromString(dictionary["Col"].ToString());
            var column = component.Columns.GetColumnById(colId);
            if (column == null)
                throw new ArgumentNullException(string.Format("colonna mancante {0}", colId));
            var filtri = (List<object>)dictionary["Fil"];

            component.FilterClear(column);
            for (var i = 0; i < filtri.Count; i++)
            {
                var fil = (IDictionary<string, object>)filtri[i];
                var comparerInt = GetIntFromString(fil["operator"].ToString());
                var value = fil["value"];

                if (i == 0)
                {
                    component.FilterAddFirst(column, GetFiltroComparerFromClientToServer(comparerInt, column, ref value), value);
                }
                else
                {
                    //SearchLogicalOperators
                    var searchCondition = GetIntFromString(fil["boolOperator"].ToString());
                    component.FilterAddSecond(GetFiltroOperatorFromClientToServer(searchCondition),
                                              column,
                                              GetFiltroComparerFromClientToServer(comparerInt, column, ref value), value);
                }
            }
            ReloadData();
        }

        private void RiceveFiltroReset(BRIRENEXGrid component)
        {
            // Clears every filter and reloads, so the data recordset is rebuilt without them.
            component.FilterClearAll();
            ReloadData();
        }

        /// <summary>
        /// Applies or clears a single filter on the column in "campo". When "pulisci" is true the
        /// column filter is cleared. Otherwise "opera" gives the client operator, where an empty
        /// string means 0, and "testo" the value. The filter bar is sent before the data is
        /// reloaded.
        /// </summary>
        private void RiceveColFiltro(IDictionary<string, object> dictionary, BRIRENEXGrid component)
        {
            var colId = GetIntFromString(dictionary["campo"].ToString());
            var clean = (bool)dictionary["pulisci"];

            var col = component.Columns.GetColumnById(colId);
            if (col == null)
                throw new ArgumentNullException(string.Format("colonna mancante {0}", colId));

            if (clean)
                component.FilterClear(col);
            else
            {
                var compareOperator = dictionary["opera"].ToString();
                var value = dictionary["testo"];

                // int.Parse throws FormatException for any non-empty operator that is not an
                // integer.
                var type = compareOperator == "" ? 0 : int.Parse(compareOperator);
                var searchComparer = GetFiltroComparerFromClientToServer(type, col, ref value);
                component.FilterAddFirst(col, searchComparer, value);
            }
            SendFiltri(component);
            ReloadData();
        }

        /// <summary>
        /// Maps a client operator code to a SearchComparer. Codes 2 and 3 become IsEqual and
        /// NotIsEqual against a null value; other codes are parsed as the numeric enum value. For
        /// check columns the value is then coerced to 0 when null or "0" and to 1 otherwise. So
        /// code 2 on a check column yields IsEqual with 0, and value "true" yields 1.
        /// </summary>
        private static SearchComparer GetFiltroComparerFromClientToServer(int enumeratoClient, BaseColumn col, ref object value)
        {
            SearchComparer searchComparer;
            switch (enumeratoClient)
            {
                case 2:
                    searchComparer = SearchComparer.IsEqual;
                    value = null;
                    break;
                case 3:
                    searchComparer = SearchComparer.NotIsEqual;
                    value = null;
                    break;
                default:
                    if (!Enum.TryParse(enumeratoClient.ToString(), out searchComparer))
                        throw new NotImplementedException(string.Format("Filtro non implementato:{0}", enumeratoClient));
                    break;
            }
            if (col.ColType == BRIRENEXGrid.ColumnType.Check)
            {
                value = value == null || value.ToString() == "0" ? 0 : 1;
            }
            return searchComparer;
        }

        /// <summary>
        /// Reverse of the mapping above: a null value with IsEqual or NotIsEqual is sent as 2 or 3,
        /// and every other case as the comparer's numeric value.
        /// </summary>
        private static int GetFiltroComparerFromServerToClient(SearchComparer serverComparer, object value)
        {
            if (value == null)
            {
                switch (serverComparer)
                {
                    case SearchComparer.IsEqual:
                        return 2;
                    case SearchComparer.NotIsEqual:
                        return 3;
                }
            }
            return (int)serverComparer;
        }

        /// <summary>
        /// Logical operator codes from the client: 0 is And, 1 is Or, and anything else throws.
        /// </summary>
        private static SearchLogicalOperators GetFiltroOperatorFromClientToServer(int operatoreLogico)
        {
            switch (operatoreLogico)
            {
                case 0:
                    return SearchLogicalOperators.AndOperator;
                case 1:
                    return SearchLogicalOperators.OrOperator;
                default:
                    throw new NotImplementedException(string.Format("Operatore logico {0} non implementato", operatoreLogico));
            }
        }

        /// <summary>
        /// Server-to-client counterpart of the operator mapping, giving 0 for And and 1 for Or;
        /// other values throw ArgumentOutOfRangeException.
        /// </summary>
        private int GetFiltroOperatorFromServerToClient(SearchLogicalOperators operatore)
        {
            switch (operatore)
            {
                case SearchLogicalOperators.AndOperator:
                    return 0;
                case SearchLogicalOperators.OrOperator:
                    return 1;
                default:
                    throw new ArgumentOutOfRangeException("operatore", operatore, null);
            }
        }

        /// <summary>
        /// Cell click. A check column on an editable grid and column has its value toggled. Any
        /// other column type goes to the cell command. Unknown row or column ids throw
        /// ArgumentOutOfRangeException. A check column that is not editable gets no action.
        /// </summary>
        private void RiceveCellCall(IDictionary<string, object> parametri, BRIRENEXGrid component)
        {
            var rowId = GetLongFromString(parametri["R"].ToString());
            var columnId = GetIntFromString(parametri["C"].ToString());
            var col = component.Columns.GetColumnById(columnId);
            if (col == null)
                throw new ArgumentOutOfRangeException(string.Format("nome colonna non presente: {0}", columnId));
            var row = component.Data.GetRowById(rowId);
            if (row == null)
                throw new ArgumentOutOfRangeException(string.Format("riga non presente: {0}", rowId));
            if (col.ColType == BRIRENEXGrid.ColumnType.Check)
            {
                if (component.Editable && col.Editable)
                {
                    object valoreSet;
                    var valoreAttuale = row.GetValueByColumn(col);
                    // A boolean is negated. Any other value is parsed as an integer, with null or
                    // unparsable input counting as 0, and becomes 1 when it was 0 and 0 otherwise;
                    // for example, "1" becomes 0 and null becomes 1.
                    if (valoreAttuale is bool)
                    {
                        var valBool = (bool)valoreAttuale;
                        valoreSet = !valBool;
                    }
                    else
                    {
                        //Hack: da controllo Desktop arriva 0 o 1 scemo a strutturare la checkbox
                        var val = 0;
                        if (valoreAttuale != null)
                        {
                            int.TryParse(valoreAttuale.ToString(), out val);
                        }
                        valoreSet = (val != 0) ? 0 : 1;
                    }

                    component.SetEdited(row, col, valoreSet);
                    // After the clicked row is written, the same value is pushed down to every
                    // descendant when the row is a group header.
                    SetChildrenValue(component, row, col, valoreSet);
                }
            }
            else
            {
                var cella = new Cell(row, col);
                RiceveCellCall(cella, component);
            }
        }

        /// <summary>
        /// Writes the value to every direct child of a grouping row and recurses into children that
        /// are themselves groups; a non-grouping row is left as it is.
        /// </summary>
        private static void SetChildrenValue(BRIRENEXGrid component, IRow row, BaseColumn col, object valoreSet)
        {
            if (row.IsGrouping())
            {
                foreach (var rigaFiglia in row.Children)
                {
                    component.SetEdited(rigaFiglia, col, valoreSet);
                    if (rigaFiglia.IsGrouping())
                    {
                        SetChildrenValue(component, rigaFiglia, col, valoreSet);
                    }
                }
            }
        }

        /// <summary>
        /// Runs the component's ImageCommand for the cell only when a command is set and its
        /// CanExecute accepts the cell.
        /// </summary>
        private void RiceveCellCall(ICell cella, BRIRENEXGrid component)
        {
            if (component.ImageCommand != null && component.ImageCommand.CanExecute(cella))
            {
                component.ImageCommand.Execute(cella);
            }
        }

        /// <summary>
        /// Sets the context-menu target from the "extra" dictionary. "t" selects a cell (row "r",
        /// column "c"), a column ("c"), a band ("b") or a column footer ("c"), and any other target
        /// type throws.
        /// </summary>
        private void RiceveClickRight(VBRenderAction vbr, BRIRENEXGrid component)
        {
            var extra = (Dictionary<string, object>)vbr.GetAttribute("extra");
            var type = extra["t"].ToString();

            switch (type)
            {
                case "node":
                    var rowId = GetLongFromString(extra["r"].ToString());
                    var columnId = GetIntFromString(extra["c"].ToString());
                    component.SetMenuCell(rowId, columnId);
                    break;
                case "column":
                    var colId = GetIntFromString(extra["c"].ToString());
                    component.SetMenuCol(colId);
                    break;
                case "band":
                    //qui gestione per la banda
                    var bandId = GetIntFromString(extra["b"].ToString());
                    component.SetMenuBand(bandId);
                    break;
                case "footer":
                    var columnFooterId = GetIntFromString(extra["c"].ToString());
                    component.SetMenuColFooter(columnFooterId);
                    break;
                default:
                    throw new NotImplementedException(string.Format("click menu non implementato: {0}", type));
            }
        }

        /// <summary>
        /// Parses a long id and throws ArgumentException for anything long.TryParse rejects, such
        /// as an empty string.
        /// </summary>
        private static long GetLongFromString(string par)
        {
            long rowId;
            if (!long.TryParse(par, out rowId))
                throw new ArgumentException(string.Format("Invalid long: {0}", par));
            return rowId;
        }

        /// <summary>
        /// Narrows the parsed long with a cast; in the default unchecked context, values outside
        /// the int range keep only their low 32 bits, so 4294967297 becomes 1.
        /// </summary>
        private static int GetIntFromString(string par)
        {
            return (int)GetLongFromString(par);
        }

        /// <summary>
        /// Applies an edited value. "newval" is decoded first, and unknown rows or columns throw.
        /// Group header rows are ignored. For other columns the value is stored when the grid and
        /// column are editable. An editable image column runs the cell command instead.
        /// </summary>
        private void RiceveEditEnd(IDictionary<string, object> parametri, BRIRENEXGrid component)
        {
            var rowId = GetLongFromString(parametri["rowid"].ToString());
            var columnId = GetIntFromString(parametri["colid"].ToString());
            var value = Decode(parametri["newval"]);

            var col = component.Columns.GetColumnById(columnId);
            if (col == null)
                throw new ArgumentOutOfRangeException(string.Format("nome colonna non presente: {0}", columnId));
            var row = component.Data.GetRowById(rowId);
            if (row == null)
                throw new ArgumentOutOfRangeException(string.Format("riga non presente: {0}", rowId));
            if (row.IsGrouping())
            {
                //in caso di grouping l'immagine viene aperta con solo due click .. devo creare una logica per tutti click ed dui gruppi partono subito
                return;
            }
            if (col.ColType != BRIRENEXGrid.ColumnType.Image)
            {
                if (component.Editable && col.Editable)
                {
                    component.SetEdited(row, col, value);
                }
            }
            else
            {
                if (component.Editable && col.Editable)
                {
                    var cella = new Cell(row, col);
                    RiceveCellCall(cella, component);
                }
            }
        }

        /// <summary>
        /// Adds or removes a grouping column. "P" must arrive boxed as a long or the cast throws.
        /// Action "add" inserts the group at that position and "remove" drops it, both followed by
        /// a reload. Any other action does nothing and does not reload.
        /// </summary>
        private void RiceveGroup(IDictionary<string, object> dictionary, BRIRENEXGrid component)
        {
            var colId = GetIntFromString(dictionary["C"].ToString());
            var column = component.Columns.GetColumnById(colId);
            if (column == null)
                throw new ArgumentNullException(string.Format("colonna mancante {0}", colId));
            var position = (long)dictionary["P"];
            switch (dictionary["A"].ToString())
            {
                case "add":
                    component.GroupAdd(column, position);
                    ReloadData();
                    break;
                case "remove":
                    component.GroupRemove(column);
                    ReloadData();
                    break;
            }
        }

        private void RiceveRowNeed(IDictionary<string, object> dictionary, BRIRENEXGrid component)
        {
            // "rowsid" is a JSON array in string form; entries that do not parse as a long are
            // skipped rather than rejected.
            var rows = (JArray)JsonConvert.DeserializeObject(dictionary["rowsid"].ToString());
            var rowsId = new List<long>();
            foreach (var row in rows)
            {
                long idRow;
                if (long.TryParse((string)((JValue)row), out idRow))
                {
                    rowsId.Add(idRow);
                }
            }
            // Requested rows go through the grouped builder with full data, and their formats
            // travel in the same "rowneed" message as "Format".
            var decorator = new Metadati();
            var actualRows = component.Data.GetRows(rowsId);
            var addparm = new Dictionary<string, object>();
            addparm.Add("m", GetModel(component));
            addparm.Add("d", GetDataGrouped(actualRows, true, decorator));
            addparm.Add("Format", GetDecorators(decorator));
            SendExecute("rowneed", addparm);
        }

        private void RiceveRowMissing(IDictionary<string, object> dictionary, BRIRENEXGrid component)
        {
            // A missing row is answered by resending the branch found by FindParentRow, with full
            // data and formats, through the same "rowneed" command used for explicit row requests.
            var rowId = GetLongFromString(dictionary["id"].ToString());

            var row = component.Data.GetRowById(rowId);
            if (row == null)
                throw new ArgumentOutOfRangeException(string.Format("riga non presente: {0}", rowId));

            //reinvio tutto il ramo, perche il server non sa sostituire solo una riga
            var rowGroup = component.Data.FindParentRow(row, 0);

            var decorator = new Metadati();
            var addparams = new Dictionary<string, object>
                                {
                                    { "m", GetModel(component) }, 
                                    { "d", GetDataGrouped(new List<IRow> { rowGroup }, true, decorator) }, 
                                    { "Format", GetDecorators(decorator) }
                                };
            SendExecute("rowneed", addparams);
        }

        private void RiceveClickDouble(VBRenderAction vbr, BRIRENEXGrid component)
        {
            // An empty "c" attribute means column 0; a non-empty but invalid one throws through
            // GetIntFromString.
            var rowId = GetLongFromString(vbr.GetAttribute("r").ToString());
            var columnId = 0;
            var strColumId = vbr.GetAttribute("c").ToString();
            if (!string.IsNullOrEmpty(strColumId))
            {
                columnId = GetIntFromString(strColumId);
            }
            // Focus is moved only when the row differs, or when a column is focused and differs,
            // so a double-click on the current cell goes straight to Exec; a focused row must
            // exist, since its Id is read unconditionally.
            if (component.RowFocused.Id != rowId
                || (component.ColumnFocused != null && component.ColumnFocused.Id != columnId))
            {
                component.SetCellChange(rowId, columnId);
            }
            component.Exec();
        }

        protected override void HandleKeyEvent(int keyCode, int shiftCode, char? @char)
        {
            // The base handles the key first; the grid navigation and autosearch below run
            // afterwards on the converted Key value.
            base.HandleKeyEvent(keyCode, shiftCode, @char);
            var keyboard = Helpers.UI.Key(keyCode);
            RiceveKeyEvent(keyboard, shiftCode, @char);
        }

        private void RiceveKeyEvent(Key keyCode, int shiftCode, char? @char)
        {
            // in VB era tutto legato alla clientArea
            var component = Grid;
            // Only Ctrl with no other modifier toggles autosearch, since the converted mask must
            // equal Control exactly; the key is then consumed.
            if (keyCode == Key.F && ModifierKeys.Control == (ModifierKeys)Enum.ToObject(typeof(ModifierKeys), shiftCode))
            {
                // disabilitazione autoseach
                component.AutoSearch = !component.AutoSearch;
                return;
            }

            // Arrows move the focused column or row, Tab and Return are ignored, and every other
            // key feeds autosearch only while it is enabled.
            switch (keyCode)
            {
                case Key.Left:
                    // ritorna l'indice corretto, successivo
                    MoveBefore(component.ColumnFocused);
                    break;
                case Key.Right:
                    // ritorna l'indice corretto, prima
                    MoveNext(component.ColumnFocused);
                    break;
                case Key.Up:
                    MoveUp(component.RowFocused);
                    break;
                case Key.Down:
                    MoveDown(component.RowFocused);
                    break;
                case Key.Tab:
                case Key.Return: //questi eventi vanno ingnorati se non grid editable con tastiera automatica
                    return;
                default:
                    if (Grid.AutoSearch)
                        SetAutosearch(keyCode, @char, shiftCode);
                    break;
            }
        }

        /// <summary>
        /// Updates the autosearch text or match position and searches again. Backspace or Cancel
        /// removes the last character (nothing when empty), Space appends a blank and a character
        /// appends itself. F3 moves forward unless Ctrl is held, and Ctrl+Shift moves back. Ctrl
        /// alone leaves the position but still searches. A key with no character is ignored. The
        /// new text and position are only passed to AutosearchStart, which returns the row to
        /// focus, or null to keep focus.
        /// </summary>
        private void SetAutosearch(Key keyCode, char? @char, int shiftCode)
        {
            var component = Grid;
            var text = component.AutoSearchText;
            var position = component.AutoSearchPosition;
            var valido = true;

            if (keyCode == Key.Cancel || keyCode == Key.Back)
            {
                if (text.Length > 0)
                    text = text.Remove(text.Length - 1, 1);
            }
            else if (keyCode == Key.Space)
            {
                text += " ";
            }
            else if (keyCode == Key.F3)
            {
                // shiftCode is the client's mask (Shift 1, Ctrl 2, Alt 4, as in ToRvbModifier), so
                // Shift is masked out by its own bit before Ctrl is tested.
                var shiftMask = ModifierKeys.Shift.ToRvbModifier();
                // Worked cases: Shift+Ctrl is 3, and 3 with the Shift bit cleared is 2, which
                // equals Ctrl, so the Shift test moves back; Shift alone is 1, which becomes 0 and
                // moves forward, as does no modifier.
                if (ModifierKeys.Control.ToRvbModifier() != (shiftCode & ~shiftMask))
                {
                    // ctrl non premuto avanti :D
                    position++;
                }
                else if ((shiftCode & shiftMask) != 0)
                {
                    // shift PLUS ctrl premuto indietro
                    position--;
                }
            }
            else if (@char.HasValue)
            {
                // aggiungo
                text += @char.Value.ToString();
            }
            else
            {
                valido = false;
            }

            if (valido)
            {
                // A null result leaves the focus where it was.
                var row = component.AutosearchStart(text, position);
                if (row != null)
                {
                    // sposta la selezione
                    component.RowFocused = row;
                }
            }
        }

        /// <summary>
        /// Treats row ids as 1-based consecutive positions: nothing happens once the id reaches the
        /// row count, otherwise the row with the next id is focused if it exists; for example, with
        /// 10 rows, row 10 stays focused. The focused row must not be null.
        /// </summary>
        private void MoveDown(IRow rowSelezionata)
        {
            var component = Grid;
            if(rowSelezionata.Id >= (component.Data.Count()))
                // non si riesce ad andare avanti :D
                return;
            var nextRow = rowSelezionata.Id + 1;
            var visibileRow = component.Data.GetRowById(nextRow);
            if (visibileRow != null)
            {
                component.RowFocused = visibileRow;
            }
        }

        /// <summary>
        /// Same id arithmetic upwards: row 1 cannot move, and otherwise the row with the previous
        /// id is focused when found.
        /// </summary>
        private void MoveUp(IRow rowSelezionata)
        {
            var component = Grid;
            if (rowSelezionata.Id <= 1)
                // non si riesce ad andare indietro :D
                return;
            var nextRow = rowSelezionata.Id - 1;
            var visibileRow = component.Data.GetRowById(nextRow);
            if (visibileRow != null)
            {
                component.RowFocused = visibileRow;
            }
        }

        /// <summary>
        /// Focuses the visible column with the next higher Position and wraps to the lowest one
        /// when there is none or no column is focused; for example, with positions 1, 2 and 4 and
        /// the focus on 4, the focus goes to 1.
        /// </summary>
        private void MoveNext(BaseColumn colonnaSelezionata)
        {
            var grid = Grid;
            var visibileCols = grid.Columns.Where(col => col.Visible).OrderBy(c => c.Position);
            BaseColumn selezioneSuccessiva = null;
            if (colonnaSelezionata != null)
            {
                selezioneSuccessiva = visibileCols.FirstOrDefault(c => c.Position > colonnaSelezionata.Position);
            }
            if (selezioneSuccessiva == null)
            {
                // prendo il più bassino
                selezioneSuccessiva = visibileCols.OrderBy(c => c.Position).FirstOrDefault();
            }
            grid.ColumnFocused = selezioneSuccessiva;
        }

        /// <summary>
        /// Moves focus to the visible column with the nearest lower Position. With no focused
        /// column, or one at Position 1, it wraps to the highest position. If no visible column is
        /// lower and the current one is not at 1, ColumnFocused becomes null.
        /// </summary>
        private void MoveBefore(BaseColumn colonnaSelezionata)
        {
            var grid = Grid;
            var visibileCols = grid.Columns.Where(col => col.Visible).OrderByDescending(c => c.Position);
            BaseColumn selezionePrecedente;
            if (colonnaSelezionata == null || colonnaSelezionata.Position == 1)
            {
                selezionePrecedente = visibileCols.FirstOrDefault();
            }
            else
            {
                selezionePrecedente = visibileCols.FirstOrDefault(c => c.Position < colonnaSelezionata.Position);
            }
            grid.ColumnFocused = selezionePrecedente;
        }

        private static void RiceveRowClick(VBRenderAction vbr, BRIRENEXGrid component)
        {
            // The row id goes through the int parse and the column through TryGetColumnId, so a
            // missing or invalid column becomes 0 instead of throwing.
            var rowId = GetIntFromString(vbr.GetAttribute("r").ToString());
            var columnId = TryGetColumnId(vbr.GetAttribute("c").ToString());
            component.SetCellChange(rowId, columnId);
        }

        /// <summary>
        /// int.TryParse leaves 0 in the out value on failure, so 0 is the result for any unparsable
        /// text.
        /// </summary>
        private static int TryGetColumnId(string stringCol)
        {
            int columnId;
            int.TryParse(stringCol, out columnId);
            return columnId;
        }

        /// <summary>
        /// Applies a sort. "col" must arrive boxed as a long. "ver" ASC or DESC sets the direction
        /// and any other value gives None. The multiple flag is true only when "state" is exactly
        /// "multiple". The data is reloaded so rows come back in the new order.
        /// </summary>
        private void RiceveOrder(IDictionary<string, object> dictionary, BRIRENEXGrid component)
        {
            var colId = (long)dictionary["col"];
            var state = dictionary["state"].ToString();
            var order = dictionary["ver"].ToString();

            var col = component.Columns.GetColumnById((int)colId);
            Components.Controls.BRIRENEXGrid.Sort sortValue;
            switch (order)
            {
                case "ASC":
                    sortValue = Components.Controls.BRIRENEXGrid.Sort.Asc;
                    break;
                case "DESC":
                    sortValue = Components.Controls.BRIRENEXGrid.Sort.Desc;
                    break;
                default:
                    sortValue = Components.Controls.BRIRENEXGrid.Sort.None;
                    break;
            }
            var mult = state == "multiple";

            component.SetSort(col, sortValue, mult);

            ReloadData();
        }

        /// <summary>
        /// Handles a column drag: the column first moves to band "b" when it is in another band,
        /// and an unknown band throws. A missing target column leaves the position unchanged.
        /// Nothing is sent back and no reload happens here.
        /// </summary>
        private void RiceveColDnd(IDictionary<string, object> dictionary, BRIRENEXGrid component)
        {
            var colIdOri = GetIntFromString(dictionary["c_ori"].ToString());
            var colIdDest = GetIntFromString(dictionary["c_des"].ToString());
            var isBefore = (bool)dictionary["is_bef"];
            var bandId = GetIntFromString(dictionary["b"].ToString());

            var colOrigin = component.Columns.GetColumnById(colIdOri);
            var colTarget = component.Columns.GetColumnById(colIdDest);
            if (colOrigin.BandId != bandId)
            {
                var band = component.Bands.GetBandById(bandId);
                if (band == null)
                    throw new ArgumentException("Banda di destinazione non trovata");
                colOrigin.Band = band;
            }

            if (colTarget != null)
            {

                // Dropping before the target takes its position, dropping after takes the next
                // one; every other column at or beyond that position is renumbered consecutively.
                // For example, with A1 B2 C3 D4 and D dropped before B, D becomes 2, B 3 and C 4.
                // Positions are not compacted, so gaps can remain.
                var nuovaPosizione = colTarget.Position + (isBefore ? 0 : 1);
                colOrigin.Position = nuovaPosizione;
                foreach (var col in component.Columns.Where(c => c.Position >= nuovaPosizione && c.Id != colIdOri).OrderBy(c => c.Position))
                {
                    col.Position = ++nuovaPosizione;
                }
            }
        }

        /// <summary>
        /// Resends the whole data store with formats as "new", or "clear" when there is no data,
        /// and does nothing while MessageShouldBeHandled is false. Handlers call it after changing
        /// filters, sorting or grouping.
        /// </summary>
        public void ReloadData()
        {
            if (!MessageShouldBeHandled)
                return;
            if (Grid.Data != null)
            {
                var decorator = new Metadati();
                var o = GetDataStoreWithSetting(Grid, decorator);
                o["Format"] = GetDecorators(decorator);
                SendExecute("new", o);
            }
            else
            {
                SendOneValue("clear", new JArray());
            }
        }
        #region Send command

        /// <summary>
        /// Pushes one cell's encoded display value through the "cella" command; cells in hidden
        /// columns are not sent because the client holds no slot for them.
        /// </summary>
        public void SendCellValue(IRow row, ICol col)
        {
            if (!col.Visible) return;
            var addParm = new Dictionary<string, object>
                {
                    { "ID", row.Id }, 
                    { "DF", col.Id }, 
                    { "TE", Encode(row.GetDisplayValue(col)) }, 
                };
            SendExecute("cella", addParm);
        }

        /// <summary>
        /// Sends the focused row, and the focused column only when one exists, as "cellchange";
        /// with no focused row nothing is sent and only a debug message is logged.
        /// </summary>
        public void SendCellChange()
        {
            var comp = Grid;

            var addParm = new Dictionary<string, object>();
            var row = comp.RowFocused;
            if (row != null)
            {
                addParm.Add("ID", row.Id);
                var col = comp.ColumnFocused;
                if (col != null)
                {
                    addParm.Add("CO", col.Id);
                }
                addParm.Add("STC", true);
                SendExecute("cellchange", addParm);
            }
            else
            {
                if (Logger.IsDebugEnabled())
                    Logger.Debug("Possibile che non ci sono righe selezionate e ci sono righe nella griglia? @TODO: portare questo comando sul client");
            }
        }

        public void SendPanelGroupVisible(bool visible)
        {
            // Sends the panel visibility as a single value under the "ShowGroupPanel" command.
            SendOneValue("ShowGroupPanel", visible);
        }

        public void SendAutoSearchStatus(bool active)
        {
            // Sends the autosearch state as a single value; the cell change that follows is part
            // of the same operation.
            SendOneValue("AutosearchStatus", active);
            // lato Js non mandiamo nell'autosearch le celle, allora mandiamo cella change
            // per selezionarle all'inizio
            SendCellChange();
        }

        public void SendPanelBands(bool visible)
        {
            // Sends the band panel visibility as a single value under the "ShowBands" command.
            SendOneValue("ShowBands", visible);
        }

        public void SendColumnMoveToBand(BaseColumn col, BaseBand band, BaseColumn colAfter = null)
        {
            // "d", the column to place after, is added only when one is given; otherwise only the
            // column and band ids are sent.
            var addParams = new Dictionary<string, object>
                                {
                                    { "c", col.Id },
                                    { "b", band.Id }
                                };
            if (colAfter != null)
                addParams.Add("d", colAfter.Id);
            SendExecute("MoveColumnAfter", addParams);
        }

        /// <summary>
        /// Wraps a single value as "SingleValue" so that each single-value command shares one
        /// payload shape.
        /// </summary>
        private void SendOneValue(string param, object value)
        {
            var dict = new Dictionary<string, object>
                                         {
                                             { "SingleValue", value }
                                         };
            SendExecute(param, dict);
        }

        /// <summary>
        /// Commands that need no argument still send the same shape, with SingleValue set to true.
        /// </summary>
        private void SendNoValue(string param)
        {
            var dict = new Dictionary<string, object>
                           {
                               { "SingleValue", true } 
                           };
            SendExecute(param, dict);
        }

        public void SendLayout()
        {
            // The regenerated layout is sent first, without a decorator, and the reload follows so
            // that data and formats match the new columns.
            SendExecute("rigenera", GetLayout(Grid, null));
            ReloadData();
        }

        /// <param name="visible">sarà visibile quando visible è true</param>
        public void SendBandVisible(BaseBand band, bool visible)
        {
            // Sends the band id and the requested visibility under "BandVisible".
            var addParams = new Dictionary<string, object> { { "BA", band.Id }, { "VI", visible } };
            SendExecute("BandVisible", addParams);
        }

        public void SendColumnVisible(BaseColumn col, bool visible)
        {
            // Sends the column id and the requested visibility under "colvis".
            var addParams = new Dictionary<string, object> { { "C", col.Id }, { "V", visible } };
            SendExecute("colvis", addParams);
        }

        public void SendBandFissa(BaseBand band)
        {
            // The lock state is sent as the lowercased enum name, as in the band definitions of
            // GetLayout.
            var dictionary = new Dictionary<string, object>
                                     {
                                         { "BA", band.Id },
                                         { "VE", band.Lock.ToString().ToLower() }
                                     };
            SendExecute("BandLock", dictionary);
        }

        public void SendColumnFiltri(BaseColumn col)
        {
            // With values: when the column filter is enabled and values are available, the payload
            // includes the value list; otherwise "VA" is false.
            SendExecute("SetFilterStatus", GetFilterColStatus(col, true));
        }

        public void SendColumnFiltriStatus(BaseColumn col)
        {
            // Status only: "VA" is always false here.
            SendExecute("SetFilterStatus", GetFilterColStatus(col, false));
        }

        public void SendColumnsAllFiltriStatus(bool status)
        {
            // Sends one filter status for all columns as a single value.
            SendOneValue("SetFilterStatusAll", status);
        }

        public void SendRowsStatusAll(BRIRENEXGrid.TreeStatus status)
        {
            // Expanded maps to ExpandedAll and any other status to CollapsedAll, sent with the
            // placeholder payload.
            var command = status == BRIRENEXGrid.TreeStatus.Expanded ? "ExpandedAll" : "CollapsedAll";
            SendNoValue(command);
        }

        public void SendRowsStatusLevel(BRIRENEXGrid.TreeStatus status, int level)
        {
            // The level is sent as the single value of expandToLevel or collapseToLevel, chosen
            // the same way.
            var command = status == BRIRENEXGrid.TreeStatus.Expanded ? "expandToLevel" : "collapseToLevel";
            SendOneValue(command, level);
        }

        /// <summary>
        /// Aarebbe potuto essere rowexpandall. Ma per coerenza con desktop lo lascio così.
        /// qui mettere rowexpand che va fatto ricustruire da JavaScript, 
        /// sia il ramo dei padri che il ramo dei figli partendo da questa riga selezionata
        /// </summary>
        public void SendRowStatusRamo(BRIRENEXGrid.TreeStatus status, IRow row)
        {
            // The ids are the row and all its grouping descendants, in depth-first order; a
            // non-grouping row yields an empty list and the command carries no ids.
            var command = status == BRIRENEXGrid.TreeStatus.Expanded ? "Expanded" : "Collapsed";
            IList<long> ids = new List<long>();
            GetChildrenAllLevel(row, ids);
            IDictionary<string, object> dictionary = new Dictionary<string, object>();
            dictionary.Add("ids", ids);
            SendExecute(command, dictionary);
        }

        public void SendRowTopVisible(long idRow)
        {
            // Asks the client to scroll so the given row id is at the top.
            var dictionary = new Dictionary<string, object>
                                     {
                                         { "id", idRow },
                                         { "top", true }
                                     };
            SendExecute("topvisiblenode", dictionary);
        }

        /// <summary>
        /// Footer o colonne.
        /// </summary>
        public void SendFooterVisible(bool visible)
        {
            // Sends the footer visibility as a single value under "ShowFooter".
            SendOneValue("ShowFooter", visible);
        }

        /// <summary>
        /// Footer sulla colonna.
        /// </summary>
        public void SendFooterColumnVisible(BaseColumn col)
        {
            // Sends the footer of one column through GetColumnFooter, so a column whose footer is
            // None gets empty content.
            var footerArray = GetColumnFooter(col);
            SendExecute("SetFooter", footerArray);
        }

        public void SendAutoSearchText(IRow row, BaseColumn column, string autoSearchText)
        {
            // The text and the cell coordinates (row id, column id) are sent together so the
            // client can select the matched cell.
            var intestazione = new Dictionary<string, object>
                                   {
                                       { "TE", autoSearchText }, 
                                       {
                                           "cel", new Dictionary<string, long>
                                                      {
                                                          { "ID", row.Id }, 
                                                          { "CO", column.Id }
                                                      }
                                           }
                                   };
            SendExecute("AutosearchText", intestazione);
        }

        /// <summary>
        /// Builds one footer entry. The content is the footer calculation's name, " = " and the
        /// value from the data, encoded, or empty when the footer is None; for example, a value of
        /// 150 gives "&lt;name&gt; = 150". "TA" is added only when the column alignment is not
        /// Center.
        /// </summary>
        private IDictionary<string, object> GetColumnFooter(BaseColumn col)
        {
            var value = Grid.Data.GetColumnFooter(col);
            var footerText = string.Empty;
            if (col.Footer != GridFooterCalc.None)
            {
                footerText = string.Format("{0} = {1}", col.Footer, value);
            }
            IDictionary<string, object> res = new Dictionary<string, object>
                                   {
                                       { "c", col.Id },
                                       { "content", Encode(footerText) }
                                   };
            if (col.TextAlign != BRIRENEXGrid.TextAlign.Center)
            {
                res["TA"] = col.TextAlign;
            }
            return res;
        }

        public void SendColumnEditable(BaseColumn baseColumn)
        {
            // Sends the column's current Editable flag under "editing".
            IDictionary<string, object> dictionary = new Dictionary<string, object>
                                 {
                                     { "C", baseColumn.Id },
                                     { "S", baseColumn.Editable }
                                 };
            SendExecute("editing", dictionary);
        }

        #endregion Send command

        /// <summary>
        /// Depth-first collection: a grouping row adds its own id, then recurses into every child;
        /// non-grouping children add nothing.
        /// </summary>
        private void GetChildrenAllLevel(IRow rowParent, IList<long> ids)
        {
            if (rowParent.IsGrouping())
            {
                ids.Add(rowParent.Id);
                foreach (var childrenRow in rowParent.Children)
                {
                    GetChildrenAllLevel(childrenRow, ids);
                }
            }
        }

        /// <summary>
        /// Builds a column's filter state: "CO" id, "ST" enabled flag and "VA". When enabled and
        /// getValues is true, VA is the encoded value/label list, built lazily by Select and
        /// evaluated when serialized, and it is left out if the data returns no list. In every
        /// other case VA is false.
        /// </summary>
        private Dictionary<string, object> GetFilterColStatus(BaseColumn col, bool getValues)
        {
            var res = new Dictionary<string, object>
                          {
                              { "CO", col.Id },
                              { "ST", col.FilterEnabled }
                          };
            if (col.FilterEnabled && getValues)
            {
                var dictionary = Grid.Data.GetListValuesByColumn(col);
                if (dictionary != null)
                {
                    var jsonValuesList = dictionary.Select(keyValue => new JObject(new JProperty("V", Encode(keyValue.Key)), new JProperty("L", Encode(keyValue.Value))));

                    res["VA"] = jsonValuesList;
                }
            }
            else
            {
                res["VA"] = false;
            }

            return res;
        }

        private void SendFiltri(BRIRENEXGrid component)
        {
            // Sends the full filter bar as "setFiltri", from the same builder used in the data
            // store.
            SendExecute("setFiltri", GetFiltri(component));
        }

        /// <summary>
        /// Converts a format to client keys. "BC" and "FC" are added only when non-empty. A cell
        /// format adds row "ID" and column "DF", plus "GR" when the row is a group header. A
        /// RowFormat adds its row id with "GR" always 1. A ColFormat adds only "DF". The cell test
        /// comes first, and any other format type throws ArgumentException.
        /// </summary>
        public Dictionary<string, object> GetFormat(IFormat format)
        {
            var addParams = new Dictionary<string, object>();

            // formattazioni
            if (!string.IsNullOrEmpty(format.BackColor))
                addParams.Add("BC", format.BackColor);

            if (!string.IsNullOrEmpty(format.FontColor))
                addParams.Add("FC", format.FontColor);

            var cellFormat = format as IFormatCell;
            if (cellFormat != null)
            {
                addParams.Add("ID", cellFormat.Cell.Row.Id);
                addParams.Add("DF", cellFormat.Cell.Column.Id);
                if (cellFormat.Cell.Row.IsGrouping())
                    addParams.Add("GR", 1);
                return addParams;
            }
            var rowFormat = format as RowFormat;
            if (rowFormat != null)
            {
                addParams.Add("ID", rowFormat.Row.Id);
                addParams.Add("GR", 1);
                return addParams;
            }
            var colFormat = format as ColFormat;
            if (colFormat != null)
            {
                addParams.Add("DF", colFormat.Col.Id);
                return addParams;
            }
            throw new ArgumentException("Format non gestito");
        }

        public void SendFormat(IFormat format)
        {
            // The format goes through the same "cella" command as cell values; formats that carry
            // a message also send a tooltip.
            SendExecute("cella", GetFormat(format));
            var cellFormat = format as IFormatCellWithMessage;
            if (cellFormat != null)
            {
                SendTooltipMessage(cellFormat);
            }
        }

        private void SendTooltipMessage(IFormatCellWithMessage cellFormat)
        {
            // The tooltip is nested as row id, then column id, then encoded message, and travels
            // in a "rowneed" command under "CellsTooltip".
            IDictionary<int, string> columnTooltips = new Dictionary<int, string>
                                                           {
                                                                     { cellFormat.Cell.Column.Id, Encode(cellFormat.Message) }
                                                                 };
            IDictionary<long, IDictionary<int, string>> cellsTooltip = new Dictionary<long, IDictionary<int, string>>
                                                                           {
                                                                               { cellFormat.Cell.Row.Id, columnTooltips }
                                                                           };
            var addParams = new Dictionary<string, object>
                                {
                                    { "CellsTooltip", cellsTooltip }
                                };
            SendExecute("rowneed", addParams);
        }

        /// <summary>
        /// Serializes collected formats in a fixed order: all row formats, then column formats,
        /// then cell formats, regardless of the order in which they were collected.
        /// </summary>
        private IList<IDictionary<string, object>> GetDecorators(Metadati format)
        {
            IList<IDictionary<string, object>> jarray = new List<IDictionary<string, object>>();
            foreach (var formatRow in format.RowsFormats)
            {
                jarray.Add(GetFormat(formatRow));
            }

            foreach (var formatCol in format.ColsFormats)
            {
                jarray.Add(GetFormat(formatCol));
            }

            foreach (var formatcel in format.CellsFormats)
            {
                jarray.Add(GetFormat(formatcel));
            }
            return jarray;
        }

        /// <summary>
        /// Event names exchanged with the client: RowClick, RowDblClick, MouseUp and MouseDown are
        /// compared with the event type in ReceiveEvent, and the others with attribute "c" of type
        /// "100" events.
        /// </summary>
        public static class GridEvents
        {
            public const string RowDblClick = "rowdblclick";
            public const string RowClick = "rowclick";
            public const string MouseUp = "MouseUp";
            public const string MouseDown = "MouseDown";
            public const string TopRowChange = "toprowchange";
            public const string RowCollapse = "rowcollapse";
            public const string Group = "group";
            public const string EditStart = "edit_start";
            public const string EditEnd = "edit_end";
            public const string ColChange = "colchange";
            public const string Order = "order";
            public const string CellCall = "cell_call";
            public const string ColumnDnd = "columndnd";
            public const string ResizeCol = "resizecol";
            public const string Filtra = "filtra";
            public const string FiltraReset = "filtra_reset";
            public const string FilterSave = "filter_save";
            public const string HeaderClickFilter = "header_click_filter";
            public const string HeaderDoubleClick = "header_double_click";
            public const string OnRC = "onRC";
            public const string HeaderCall = "header_call";
            public const string RowNeed = "row_need";
            public const string RowExpand = "rowexpand";
            public const string ColLookClose = "col_look_close";
            public const string RowMissing = "row_missing";
        }

        /// <summary>
        /// Changes to ColumnsAutoMapping and SuspendGetData are not forwarded; every other property
        /// goes to the base unchanged.
        /// </summary>
        public override void SendProperty(string key, object val)
        {
            //evito di gestire queste proprietà da web parché vengono gestite lato Web
            if (string.Equals(key, (BRIRENEXGrid.ColumnsAutoMappingProperty.Name)))
                return;
            if (string.Equals(key, (BRIRENEXGrid.SuspendGetDataProperty.Name)))
                return;
            base.SendProperty(key, val);
        }
    }
}
