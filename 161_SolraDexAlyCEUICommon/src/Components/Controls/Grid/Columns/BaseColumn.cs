using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Export.Interface;
using static SolraDex.AlyCE.Export.SpreadSheet;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Bands;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Format;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns
{
	/// <summary>
	/// Base di TUTTE le colonne, <see cref="QueryColumn"/> e <see cref="DomainColum"/> derivano da queso
	/// </summary>
	[KnownType(typeof (PropertyDescriptor))]
	[KnownType(typeof (Descriptions))]
	[KnownType(typeof (DomainColum))]
	[KnownType(typeof (QueryColumn))]
	[DataContract]
	public class BaseColumn : ICol, IField
	{
		#region variabili private

		[DataMember]
		private int _id;

		[DataMember]
		private BRIRENEXGrid.ColumnType _columnType;

		[DataMember]
		private bool _checkAllEnabled = true;

		[DataMember]
// ReSharper disable once InconsistentNaming
		private bool _checkAllStatus;

		[DataMember]
		private bool _editable;

		[DataMember]
		private int _bandId; // serializzata parzialmente
		
		[DataMember]
		protected IDictionary<string, string> ValuesNotDomains;

		[DataMember]
		private bool _clickImageInOperation;

		[DataMember]
		private int _width;
		#endregion

		#region Constructors

		/// <summary>
		/// Lookup constructor: the column type is fixed to Lookup and the supplied dictionary is
		/// stored through Values, so a later RangeValuesName is only used while this dictionary is
		/// null.
		/// </summary>
		public BaseColumn(string title, string fieldname, bool editable, BaseBand band, IDictionary<string, string> values) : this(title, fieldname, BRIRENEXGrid.ColumnType.Lookup, editable, band)
		{
			Values = values;
		}

		/// <summary>
		/// Image constructor: always read-only (editable false) and typed Image, which also centres
		/// the text through the ColType setter.
		/// </summary>
		public BaseColumn(string title, string fieldname, BaseBand band, IDictionary<string, string> imagelist) : this(title, fieldname, BRIRENEXGrid.ColumnType.Image, false, band)
		{
			ImageList = imagelist;
		}

		[DataMember]
		public IDictionary<string, string> ImageList { get; set; }

		/// <summary>
		/// A text column.
		/// </summary>
		public BaseColumn(string title, string fieldname) : this(title, fieldname, BRIRENEXGrid.ColumnType.Text)
		{
		}

		/// <summary>
		/// Band is applied through its setter, so a null band stores band id 1 rather than 0.
		/// </summary>
		public BaseColumn(string title, string fieldname, BRIRENEXGrid.ColumnType type, bool editable = false, BaseBand band = null)
		{
			Title = title;
			FieldName = fieldname;
			ColType = type;

			Editable = editable;
			Band = band;

			// Columns start visible; the other flags keep their field defaults.
			Visible = true;
		}
		#endregion

		#region proprieta' tipiche del BRIRENEXGrid

		/// <summary>
		/// Riferimento alla collection di colonne che contiene questa colonna. 
		/// </summary>
		[IgnoreDataMember]
		public ColumnCollection Parent { get; internal set; }

		/// <summary>
		/// ID属性は、ColumnCollection.Addメソッド内で、
		/// 自動的にセットされるIndex+1のint型の値を持つ属性です。
		/// </summary>
		public int Id
		{
			get { return _id; }
			// Position is seeded from the id only while it is still 0, so a position set earlier
			// or restored by deserialization is kept when the id is reassigned.
			internal set
			{
				_id = value;
				if (Position == 0)
				{
					Position = _id;
				}
			}
		}

		/// <summary>
		/// Tipo di colonna. Molto importante, determina l'aspetto grafico della colonna, l'allineamento del testo, e puo' influire sulla performance del BRIRENEXGrid(es: il tipo Lookup e Hyperlink degradano le performance).
		/// </summary>
		public BRIRENEXGrid.ColumnType ColType
		{
			get
			{
				return _columnType;
			}
			set
			{
				// The type cannot change once the grid is active, because alignment and format
				// functions are derived here and would not reach the running grid.
				if (Grid != null && Grid.IsActive)
				{
					throw new NotImplementedException($"Cambio tipo colonna con componente attivo non implementato, colonna FieldName:{FieldName}");
				}
				_columnType = value;

				// Alignment is set only as a side effect of assigning the type, so a TextAlign set
				// before ColType is overwritten for Check, Image and Currency columns.
				switch (value)
				{
					case BRIRENEXGrid.ColumnType.Check:
					case BRIRENEXGrid.ColumnType.Image:
						TextAlign = BRIRENEXGrid.TextAlign.Center;
						break;
					case BRIRENEXGrid.ColumnType.StatiLiteEdit:
						((ICol) this).CellsFormat = Format.Common.StatiFormatFunction;
						Convert = Format.Common.StatiDescFunction;
						break;
					default:
						if (IsNumeric())
						{
							TextAlign = BRIRENEXGrid.TextAlign.Right;
						}
						break;
				}
			}
		}

		/// <summary>
		/// Nome della proprieta' dell'oggetto collegato alla griglia bindato alla colonna.
		///	Es: Se la colonna corrisponde al campo Quantita' della riga allora il FieldName associato alla colonna sara' "Quantita".
		/// </summary>
		[DataMember]
		public virtual string FieldName { get; set; }

		/// <summary>
		/// 列の並び順。ColumnCollection.Addメソッド内で、
		/// 自動的にセットされるIndex+1のint型の値がセットされます。
		/// </summary>
		[DataMember]
		public int Position { get; set; }

		/// <summary>
		/// Valore true se la colonna e' visibile, false se non e' visibile.
		/// </summary>
		[DataMember]
		public bool Visible { get; set; }

		/// <summary>
		/// Valore SortEnum che rappresenta correntemente il tipo di ordinamento per la colonna. 
		/// </summary>
		[DataMember]
		public BRIRENEXGrid.Sort Sort { get; set; }

		/// <summary>
		/// Titolo della colonna.
		/// </summary>
		[DataMember]
		public string Title { get; set; }

		/// <summary>
		/// コンテンツの文字列の配置を取得または設定します
		/// </summary>
		[DataMember]
		public BRIRENEXGrid.TextAlign TextAlign { get; set; }

		/// <summary>
		/// ヘッダーの配置を取得または設定します
		/// </summary>
		[DataMember]
		public BRIRENEXGrid.TextAlign HeaderAlign { get; set; }

		/// <summary>
		/// チェックボックスを有効にするかどうかを返します
		/// </summary>
		public bool CheckAllEnabled
		{
			get
			{
				// Both CheckAllEnabled and CheckAllStatus throw for any non-Check column, even on
				// read, so callers must test ColType first.
				if (ColType != BRIRENEXGrid.ColumnType.Check)
				{
					throw new ArgumentException();
				}
				return _checkAllEnabled;
			}
			set
			{
				if (ColType != BRIRENEXGrid.ColumnType.Check)
				{
					throw new ArgumentException();
				}
				_checkAllEnabled = value;
			}
		}

		/// <summary>
		/// ヘッダー内のチェックボックスにチェックが付いているかどうかを返します。
		/// </summary>
		public bool CheckAllStatus
		{
			get
			{
				if (ColType != BRIRENEXGrid.ColumnType.Check)
				{
					throw new ArgumentException();
				}
				return _checkAllStatus;
			}
			set
			{
				if (ColType != BRIRENEXGrid.ColumnType.Check)
				{
					throw new ArgumentException();
				}
				_checkAllStatus = value;
			}
		}

		public bool Editable
		{
			get
			{
				return _editable;
			}

			set
			{
				if (_editable != value)
				{
					// The test uses the new value, so it throws only when switching editing on
					// while the grid is not editable; switching it off is not blocked here.
					if (value && Grid != null && !Grid.Editable)
					{
						throw new NotImplementedException($"Attivazione edit colonna con griglia NON editabile, colonna FieldName:{FieldName}");
					}

					_editable = value;
					// Only an active grid is notified; before activation the flag is simply stored
					// and read later.
					if (Grid != null && Grid.IsActive)
					{
						Grid.Controller.SendColumnEditable(this);
					}
				}
			}
		}

		/// <summary>
		/// Funzione richiamata al momento del disegno della cella, utilizzata per ottenere il testo da visualizzare nella cella
		/// </summary>
		public Func<IRow, ICol, string> Convert { get; set; }

		public Func<ICell, IFormatCell> CellsFormat { get;set; }
		#endregion

		/// <summary>
		/// Festione delle band della griglia, <see cref="BaseBand"/>, una colonna appartiene sempre ad una band, se non viene settata esplicitamente la Band di default e' quella principale
		/// </summary>
		[IgnoreDataMember]
		public BaseBand Band
		{
			get
			{
				// The band is resolved by id on each read, so it is null until the column is added
				// to a collection that belongs to a grid.
				if (Grid == null)
				{
					return null;
				}
				return Grid.Bands.GetBandById(BandId);
			}
			set
			{
				// A null band maps to id 1, treated as the main band per the summary above.
				_bandId = value != null ? value.Id : 1;
			}
		}

		public string BandName
		{
			get
			{
				if (Band == null)
				{
					return string.Empty;
				}
				return Band.Name;
			}
		}

		public int BandId => _bandId;

		#region custom proprieta


		internal bool GeneratedAutomatic { get; set; }
		/// <summary>
		/// Riferimento alla griglia associata alla collection di colonne
		/// </summary>
		public BRIRENEXGrid Grid
		{
			get
			{
				if (Parent == null) return null;
				return Parent.Grid;
			}
		}

		/// <summary>
		/// Dizionario che contiene valori e descrizioni della colonna, ad esempio i dati di un campo.
		/// Valori e descrizioni sono customizzabili
		/// </summary>
		public virtual IDictionary<string, string> Values
		{
			get
			{
				// Explicit values take precedence; the range list is fetched from the descriptor
				// provider on every read and never cached, and ToDictionary throws if two range
				// entries share a Value.
				if (ValuesNotDomains == null && !string.IsNullOrEmpty(RangeValuesName))
				{
					return FrameworkServices.DescriptorProvider.GetRangeValueCollection(RangeValuesName).ToDictionary(valore => valore.Value, valore => valore.Description);
				}

				return ValuesNotDomains;
			}

			set
			{
				ValuesNotDomains = value;
			}
		}
		
		/// <summary>
		/// Indica se premendo il bottone esce subito la MessageBox onconfirm nella colonna imagebutton (necessarioe nell'operation nel click nei BaseBindableCtrl)
		/// </summary>
		public bool ClickImageInOperation
		{
			get { return _clickImageInOperation;}
			set
			{
				// The active-grid check runs first, so re-assigning the current value on an active
				// grid still reaches the column-type check.
				if (Grid != null && Grid.IsActive && _clickImageInOperation != value)
				{
					throw new NotImplementedException($"Non è possibile cambiare ClickImageInOperation quando il componente è attivo, colonna FieldName:{FieldName}");
				}

				// Any assignment, even false, throws for a non-Image column.
				if (ColType != BRIRENEXGrid.ColumnType.Image)
				{
					throw new NotImplementedException($"Operation nel click è disponibile solo per le colonne immagine, colonna FieldName:{FieldName}");
				}

				_clickImageInOperation = value;
			}
		}
		#endregion

		/// <summary>
		/// フィルターを表示するかどうかを返します
		/// </summary>
		[DataMember]
		public bool FilterEnabled { get; set; }

		/// <summary>
		/// フッターに計算結果を表示するための属性です
		/// </summary>
		[DataMember]
		public GridFooterCalc Footer { get; set; }

		/// <summary>
		/// Nome della lista dal descrittore con range di valori, in alternativa ai values esplicitati in <see cref="Values"/>
		/// </summary>
		[DataMember]
		public string RangeValuesName { get; set; }

		/// <summary>
		/// 列幅を取得または設定します
		/// </summary>
		public int Width
		{
			get
			{
				// A zero width means unset, so an explicit width of 0 cannot be stored; the
				// default then depends on the type.
				if (_width != 0)
				{
					return _width;
				}
				if (ColType == BRIRENEXGrid.ColumnType.Text)
				{
					return 200;
				}
				if (ColType == BRIRENEXGrid.ColumnType.Check || ColType == BRIRENEXGrid.ColumnType.Currency)
				{
					return 50;
				}
				if (ColType == BRIRENEXGrid.ColumnType.Image)
				{
					return 30;
				}

				return 80;
			}
			set
			{
				_width = value;
			}
		}

		public bool IsNumeric()
		{
			// Only Currency counts as numeric; Date is exported as NUMERIC but is not right
			// aligned by the type setter.
			return ColType == BRIRENEXGrid.ColumnType.Currency;
		}

		string IField.PropertyName => FieldName;

		SpreadCellType IField.Type
		{
			get
			{
				switch (ColType)
				{
					case BRIRENEXGrid.ColumnType.None: //può essere lookup o qualsia via non di visualizzazione
					case BRIRENEXGrid.ColumnType.Text:
					case BRIRENEXGrid.ColumnType.Image:
					case BRIRENEXGrid.ColumnType.Memo:
					case BRIRENEXGrid.ColumnType.Time:
					case BRIRENEXGrid.ColumnType.Lookup:
					case BRIRENEXGrid.ColumnType.Hyperlink:
					case BRIRENEXGrid.ColumnType.StatiLiteEdit:
						return SpreadCellType.String;
					case BRIRENEXGrid.ColumnType.Date:
						return SpreadCellType.Number;
					case BRIRENEXGrid.ColumnType.Check:
						return SpreadCellType.Boolean;
					case BRIRENEXGrid.ColumnType.Currency:
						return SpreadCellType.Number;
				}

				// Any column type not listed above makes export fail here.
				throw new ArgumentOutOfRangeException();
			}
		}

		/// <summary>
		/// Converts pixels to spreadsheet characters: a default 80 px column gives (80 - 12 + 5) /
		/// 7 + 1 = 11.43, truncated to 11.
		/// </summary>
		ushort IField.Width =>
			//(Char Size - Pixel Padding + RoundUp(Rounding Factor)) / Maximum Digit Width + 1 = Number of Characters that fit horizontally. 
			(ushort) ((Width - 12 + 5d) / 7d + 1d);
			//ushort	Default width of the columns in this sheet, in characters of the Normal style. 
		string IField.GetValueString(IGetPropertyValue riga)
		{
			var rigaImpl = riga as IRow;
			if (rigaImpl == null)
			{
				throw new ArgumentException("implemetazione di IRow necessaria");
			}

			// Group rows write their group text only in the column they group by, and empty text
			// in every other column.
			if (rigaImpl.IsGrouping())
			{
				if (rigaImpl.FieldGrouping == FieldName) //solo nella colonna su cui ragiona la riga di gruppo deve scrivere qualcosa 
				{
					// Needs the column to belong to a grid; Grid is null for a detached column.
					return rigaImpl.GetGroupText(Grid.Columns.GetColumnByFieldName(rigaImpl.FieldGrouping));
				}

				return string.Empty;
			}

			return rigaImpl.GetDisplayValue(this);
		}

		public override string ToString()
		{
			return $"Type:{GetType().Name} - Title: {Title}, Field Name: {FieldName}";
		}
	}
}
