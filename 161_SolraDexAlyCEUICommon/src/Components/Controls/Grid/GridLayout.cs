/*
 * Holds a grid's serializable layout: columns, bands, grouping and sort lists, display flags, and
 * two groups of search filters. The interface filters form a SearchGroup of per-column groups, and
 * the first element of each group names the column's field. The Filter methods find a column's
 * group by that element. SetGrid attaches columns to a grid and hides bands with no visible
 * columns. Clone makes a deep copy through an XML round trip.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;

using SolraDex.AlyCE.UI.Common.Bands;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Bands;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Query.Exceptions;
using SolraDex.AlyCE.Query.Services;
using SolraDex.AlyCE.Common;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid {

	/// <summary>
	/// The KnownType entries list the query clause types that may appear inside the serialized
	/// filter groups.
	/// </summary>
	[DataContract]
	[KnownType(typeof(QueryDescriptorClauseElement)),
	KnownType(typeof(QueryDescriptorWhereElementValue)),
	KnownType(typeof(IQueryDescriptorClause)),
	KnownType(typeof(List<IQueryDescriptorClause>))
	]
	public class GridLayout : ICloneable {
		#region Const
		/// <summary>
		/// Limit on elements in one column's filter group, checked by the Filter methods before
		/// they add.
		/// </summary>
		public const int MaxFiltriPerColonna = 3;
		#endregion

		#region Proprieta statiche
		/// <summary>
		/// Returns a new instance on each read, so callers never share or mutate one default
		/// object.
		/// </summary>
		public static GridLayout DefaultLayout {
			get { return new GridLayout(); }
		}
		#endregion

		#region Costruttori
		private GridLayout() {
			this.Cols = new ColumnCollection();
			this.Bands = new BandCollection();
			this.GroupPanel = false;
			this.Group = new List<int>();
			this.SortOrdering = new List<int>();
			this.PanelBands = false;
			this.AutoSearch = false;
			this.ShowFooter = false;
			this.FiltriAggiuntivi = new SearchGroup();
			this.FiltriInterfaccia = new SearchGroup();
		}
		#endregion

		#region Proprieta
		/// <summary>
		/// IsCustom has no DataMember attribute, unlike the layout members below.
		/// </summary>
		private bool _isCustom;
		public bool IsCustom {
			get {
				return this._isCustom;
			}
			internal set {
				this._isCustom = value;
			}
		}

		[DataMember]
		public ColumnCollection Cols {
			get;
			set;
		}

		/// <summary>
		/// Builds a new list on each read, so changing the list does not change Cols.
		/// </summary>
		public IList<BaseColumn> ColFiltered {
			get {
				return this.Cols.Where(c => c.FilterEnabled).ToList();
			}
		}

		[DataMember]
		public BandCollection Bands {
			get;
			set;
		}

		[DataMember]
		public bool GroupPanel {
			get;
			set;
		}

		[DataMember]
		internal List<int> Group {
			get;
			set;
		}

		[DataMember]
		internal List<int> SortOrdering {
			get;
			set;
		}

		[DataMember]
		public bool PanelBands {
			get;
			set;
		}

		[DataMember]
		public bool AutoSearch {
			get;
			set;
		}

		[DataMember]
		public bool ShowFooter {
			get;
			set;
		}

		[DataMember]
		public SearchGroup FiltriAggiuntivi {
			get;
			set;
		}

		/// <summary>
		/// Private so that callers can only add, clear or copy interface filters through the
		/// methods below.
		/// </summary>
		[DataMember]
		private SearchGroup FiltriInterfaccia {
			get;
			set;
		}

		public bool HasFilter() {
			return this.FiltriInterfaccia.Any() || this.FiltriAggiuntivi.Any();
		}

		public void FiltriInterfacciaClear() {
			this.FiltriInterfaccia.Clear();
		}

		/// <summary>
		/// Returns a clone, so edits to the copy leave the layout's filters unchanged.
		/// </summary>
		public SearchGroup FiltriInterfacciaCopy {
			get {
				return (SearchGroup)this.FiltriInterfaccia.Clone();
			}
		}
		#endregion

		#region Override
		public override string ToString() {
			return string.Format("Cols {0} Bands:{1}", this.Cols.Count, this.Bands.Count);
		}
		#endregion

		#region Metodi
		/// <summary>
		/// Columns with no Parent are given the collection as parent; after that, bands left with
		/// no visible column are hidden.
		/// </summary>
		internal void SetGrid(BRIRENEXGrid grid) {
			this.Cols.Grid = grid;
			foreach (var col in this.Cols.Where(col => col.Parent == null)) {
				col.Parent = this.Cols;
			}
			this.BandsHiddenEmpty();
		}

		/// <summary>
		/// If a column group's first element targets fieldName, it is replaced in place and any
		/// later conditions are kept. Otherwise a new single-element group is appended.
		/// </summary>
		public void FilterAddFirst(string fieldName, SearchComparer compare, object valueOperation) {
			var se = new SearchElement() {
				PropertyName = fieldName,
				Comparer = compare,
				Value = valueOperation
			};
			Boolean findFiltro = false;
			foreach (var node in this.FiltriInterfaccia) {
				var group = node as SearchGroup;
				if (group != null && group.ExpressionList.Count > 0) {
					// Applies to every group scanned before a match, not only the matching
					// column's group.
					if (group.ExpressionList.Count > MaxFiltriPerColonna) {
						throw new NotImplementedException(string.Format("Massimo {0} filtri per colonna, sono inseriti {1} filtri", MaxFiltriPerColonna, group.ExpressionList.Count));
					}
					var searchNode = group.ExpressionList[0];
					var searchElem = searchNode as SearchElement;
					if (searchElem != null && searchElem.PropertyName == fieldName) {
						group.ExpressionList[0] = se;
						findFiltro = true;
						break;
					}
				}
			}
			if (findFiltro) {
				return;
			}
			var exp = new SearchGroup { se };
			this.FiltriInterfaccia.Add(exp);
		}

		/// <summary>
		/// Appends a condition, combined by the given operator, to the group whose first element
		/// targets fieldName. FilterAddFirst must have created that group first, otherwise it
		/// throws.
		/// </summary>
		public void FilterAddOthers(SearchLogicalOperators operatore, string fieldName, SearchComparer compare, object value) {
			var se = new SearchElement {
				Operator = operatore,
				PropertyName = fieldName,
				Comparer = compare,
				Value = value
			};
			Boolean findFiltro = false;
			foreach (var node in this.FiltriInterfaccia) {
				var group = node as SearchGroup;
				if (group != null && group.ExpressionList.Count > 0) {
					if (group.ExpressionList.Count > MaxFiltriPerColonna) {
						throw new NotImplementedException(string.Format("Massimo {0} filtri per colonna, sono inseriti {1} filtri", MaxFiltriPerColonna, group.ExpressionList.Count));
					}
					var f = group.ExpressionList.FirstOrDefault();
					var temp = f as SearchElement;
					if (temp != null && (temp).PropertyName == fieldName) {
						group.Add(se);
						findFiltro = true;
						break;
					}
				}
			}
			if (!findFiltro) {
				throw new NotImplementedException("Primo filtro colonna non trovato");
			}
		}

		/// <summary>
		/// Rimuove i filtri di interfaccia impostati sul campo indicato.
		/// </summary>
		/// <param name="fieldName"></param>
		public bool FilterClear(string fieldName) {
			// The loop does not stop at a match, so fromRemove ends up as the last matching group,
			// and at most one group is removed per call.
			SearchNode fromRemove = null;
			foreach (var t in this.FiltriInterfaccia) {
				if (t is SearchGroup) {
					if ((t as SearchGroup).ExpressionList.Where(f => f is SearchElement).Where(f => ((SearchElement)f).PropertyName == fieldName).Any()) {
						fromRemove = t;
					}
				}
			}
			if (fromRemove != null) {
				this.FiltriInterfaccia.Remove(fromRemove);
				return true;
			}
			return false;
		}

		/// <summary>
		/// One-way only: a band whose columns later become visible is not made visible again here.
		/// </summary>
		public void BandsHiddenEmpty() {
			foreach (BaseBand band in this.Bands.Where(b => b.Visible)) {
				if (!this.Cols.GetColumnsByBandId(band.Id).Any(c => c.Visible)) {
					band.Visible = false;
				}
			}
		}

		/// <summary>
		/// The deep copy comes from serializing with Utils.ToXML and reading back with
		/// Utils.FromXML, so it shares no collections or filter objects with this layout.
		/// </summary>
		public object Clone() {
			return Utils.FromXML<GridLayout>(Utils.ToXML(this));
		}
		#endregion
	}
}
