/*
 * Maps rows of FW8V_DESTPARAMETRICI as entities keyed by Id, and runs each entity's stored Query
 * to produce rows mapping column names to text. Setting the EventoGestionale relation copies the
 * related event's Idattmon into IdattmonfiltroFw8e, or clears it when the relation is cleared;
 * that property's private setter is assigned nowhere else. ElaborateQuery parses a '|'-separated
 * argument string into a MatrixCreate table of placeholder, middle text and value for each
 * segment. It then swaps the placeholders in Query for @pN parameters, executes the query on the
 * session connection and returns every row read. The nested key reads and writes Id through its
 * owning entity when it has one.
 */
namespace SolraDex.Alyante.FW_TabelleModulo {
	using System;
	using System.ComponentModel;
	using System.Collections.Generic;
	using System.ComponentModel.DataAnnotations;
	using System.Linq;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;
	using SolraDex.AlyCE.Services;

	[MetadataType(typeof(DestinatarioParametricoFW_Validations))]
	[DataContract(IsReference=true)]
	public class DestinatarioParametricoFW : SolraDex.AlyCE.DomainModel.BaseEntity, SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<DestinatarioParametricoFW.DestinatarioParametricoFWKey> {
	
		/// <summary>
		/// Set in the static constructor; ElaborateQuery uses it to warn about a missing argument.
		/// </summary>
		private static readonly SolraDex.AlyCE.Shared.Diagnostics.ILogManager Logger;

		#region Informations
		public static class Informations
		{
		#region Standard
			public const string EntityName = "DestinatarioParametricoFW";
			public const string EntitySetName = "DestinatarioParametricoFWSet";
			public const string Argsdescr = "Argsdescr";
			public const string Descrizione = "Descrizione";
			public const string FlgPers = "FlgPers";
			public const string Id = "Id";
			public const string IdattmonfiltroFw8e = "IdattmonfiltroFw8e";
			public const string Note = "Note";
			public const string Query = "Query";
		#endregion
		#region ExternalRelations
			public const string EventoGestionale = "EventoGestionale";
		#endregion
		}
		#endregion

		#region DatabaseInformations
		/// <summary>
		/// Column names for the scalar properties; the EventoGestionale relation has no column of
		/// its own and is stored through IdattmonfiltroFw8e.
		/// </summary>
		public static class DatabaseInformations
		{
		#region Standard
			/// <summary> Table VW_DESTPARAMETRICI name </summary>
			public const string TableName = "FW8V_DESTPARAMETRICI";
			/// <summary> Property Argsdescr mapped on field FW8V_ARGSDESCR </summary>
			public const string Argsdescr = "FW8V_ARGSDESCR";
			/// <summary> Property Descrizione mapped on field FW8V_DESCRIZIONE </summary>
			public const string Descrizione = "FW8V_DESCRIZIONE";
			/// <summary> Property FlgPers mapped on field FW8V_FLGPERS </summary>
			public const string FlgPers = "FW8V_FLGPERS";
			/// <summary> Property Id mapped on field FW8V_ID </summary>
			public const string Id = "FW8V_ID";
			/// <summary> Property IdattmonfiltroFw8e mapped on field FW8V_IDATTMONFILTRO_FW8E </summary>
			public const string IdattmonfiltroFw8e = "FW8V_IDATTMONFILTRO_FW8E";
			/// <summary> Property Note mapped on field FW8V_NOTE </summary>
			public const string Note = "FW8V_NOTE";
			/// <summary> Property Query mapped on field FW8V_QUERY </summary>
			public const string Query = "FW8V_QUERY";
		#endregion
		}
		#endregion

		#region Constructors
		/// <summary>
		/// Runs once before first use, taking the log manager and registering the provider that
		/// exposes the attributes of DestinatarioParametricoFW_Validations through TypeDescriptor.
		/// </summary>
		static DestinatarioParametricoFW(){
			Logger = SolraDex.AlyCE.Common.Diagnostics.LogManager.Current;
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(
					new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DestinatarioParametricoFW),
							typeof(DestinatarioParametricoFW_Validations)), typeof(DestinatarioParametricoFW));
		}

		public DestinatarioParametricoFW() : base() {
		}
		#endregion

		#region Standard Properties

		/// <summary>
		/// There are no comments for Property Argsdescr in the schema.
		/// </summary> 
		[DataMember]
		[MaxTextLengthAttribute(4000)]
		public string Argsdescr {
			get
			{
				return _argsdescr;
			}
			set
			{
				// Equal values raise no notifications; every plain setter in this class uses the
				// same guard.
				if (!object.Equals(value, _argsdescr))
				{
					OnPropertyChanging("Argsdescr");
					_argsdescr = value;
					OnPropertyChanged("Argsdescr");
				}
			}
		}
		private string _argsdescr;

		/// <summary>
		/// There are no comments for Property Descrizione in the schema.
		/// </summary> 
		[Mandatory]
		[MaxTextLengthAttribute(250)]
		[DataMember]
		public string Descrizione {
			get
			{
				return _descrizione;
			}
			set
			{
				if (!object.Equals(value, _descrizione))
				{
					OnPropertyChanging("Descrizione");
					_descrizione = value;
					OnPropertyChanged("Descrizione");
				}
			}
		}
		private string _descrizione;

		/// <summary>
		/// There are no comments for Property FlgPers in the schema.
		/// </summary> 
		[DataMember]
		[Flag]
		public byte? FlgPers {
			get
			{
				return _flgPers;
			}
			set
			{
				// For byte?, object.Equals compares the boxed values, so null against null or two
				// equal bytes count as unchanged.
				if (!object.Equals(value, _flgPers))
				{
					OnPropertyChanging("FlgPers");
					_flgPers = value;
					OnPropertyChanged("FlgPers");
				}
			}
		}
		private byte? _flgPers;

		/// <summary>
		/// There are no comments for Property Id in the schema.
		/// </summary> 
		[Mandatory]
		[WellFormedNumberAttribute(10, 0)]
		[DataMember]
		public int Id {
			get
			{
				return _id;
			}
			set
			{
				if (!object.Equals(value, _id))
				{
					OnPropertyChanging("Id");
					_id = value;
					OnPropertyChanged("Id");
				}
			}
		}
		private int _id;

		/// <summary>
		/// There are no comments for Property IdattmonfiltroFw8e in the schema.
		/// </summary> 
		[DataMember()]
		internal short? IdattmonfiltroFw8e {
			get
			{
				return _idattmonfiltroFw8e;
			}
			// Private: only the EventoGestionale setter assigns it.
			private set
			{
				if (!object.Equals(value, _idattmonfiltroFw8e))
				{
					OnPropertyChanging("IdattmonfiltroFw8e");
					_idattmonfiltroFw8e = value;
					OnPropertyChanged("IdattmonfiltroFw8e");
				}
			}
		}
		private short? _idattmonfiltroFw8e;

		/// <summary>
		/// There are no comments for Property Note in the schema.
		/// </summary> 
		[DataMember]
		[MaxTextLengthAttribute(4000)]
		public string Note {
			get
			{
				return _note;
			}
			set
			{
				if (!object.Equals(value, _note))
				{
					OnPropertyChanging("Note");
					_note = value;
					OnPropertyChanged("Note");
				}
			}
		}
		private string _note;

		/// <summary>
		/// There are no comments for Property Query in the schema.
		/// </summary> 
		[DataMember]
		[MaxTextLengthAttribute(-1)]
		[Mandatory]
		public string Query {
			get
			{
				return _query;
			}
			set
			{
				if (!object.Equals(value, _query))
				{
					OnPropertyChanging("Query");
					_query = value;
					OnPropertyChanged("Query");
				}
			}
		}
		private string _query;
		#endregion

		#region Navigation Properties
		/// <summary>
		/// Entity key
		/// </summary>
		public DestinatarioParametricoFWKey CurrentKey {
			get { return (DestinatarioParametricoFWKey)((IEntityWithKey)this).CurrentKey; }
		}

		/// <summary>
		/// There are no comments for EventoGestionaleFW in the schema.
		/// </summary>
		[DataMember]
		[ExternalRelation]
		public EventoGestionaleFW EventoGestionale {
			get
			{
				return _eventoGestionale;
			}
			set
			{
				if (!object.Equals(value, _eventoGestionale))
				{
					OnPropertyChanging("EventoGestionale");
					_eventoGestionale = value;
					if (value != null) {
						// The cast to short happens before the widening to short?, so a null
						// Idattmon on the related event throws at the cast instead of being stored
						// as null.
						IdattmonfiltroFw8e = (short) EventoGestionale.GetPropertyValue("Idattmon");
					}
					else {
						// Clearing the relation also resets the copied value to null.
						IdattmonfiltroFw8e = default(System.Nullable<short>);
					}
					OnPropertyChanged("EventoGestionale");
				}
			}
		}
		private EventoGestionaleFW _eventoGestionale;

		/// <summary>
		/// Loads the fields of the 'EventoGestionaleFW' from an explicitly specified key.
		/// </summary>
		public void SetExternal_EventoGestionale_FromKey(EventoGestionaleFW.EventoGestionaleFWKey externalKey) {
			// Passes the relation name, matching the Informations constant, together with the key
			// to the base LoadExternal.
			base.LoadExternal("EventoGestionale", externalKey);
		}
		#endregion

		#region Key
		/// <summary>
		/// Entity key definition
		/// </summary>
		[DataContract(IsReference=true)]
		public class DestinatarioParametricoFWKey : SolraDex.AlyCE.DomainModel.BaseKey {
			
			#region	fields
			private int _id;
			#endregion
			
			#region	ctors
			public DestinatarioParametricoFWKey() : base()
			{
			}
			
			/// <summary>
			/// Built with an owning entity, the key reads and writes Id through it; without one it
			/// uses its own field.
			/// </summary>
			public DestinatarioParametricoFWKey (DestinatarioParametricoFW currentEntity) : base(currentEntity) {
			}
			#endregion

			#region	properties
			/// <summary>
			/// There are no comments for Id in the schema.
			/// </summary>
			#region	Standard Property
			[DataMember]
			public int Id {
				get
				{
					// With an owner, the entity's Id is returned and the local field is bypassed.
					if (EntityOwner != null) {
						return ((DestinatarioParametricoFW)EntityOwner).Id;
					}
					return _id;
				}
				set
				{
					_id = value;
					if (EntityOwner != null) {
						((DestinatarioParametricoFW)EntityOwner).Id = value;
					}
				}
			}
			#endregion
			#endregion
		}
		#endregion
		#region Equality//HashCode//Operators

		/// <summary>
		/// Equality rests on base.Equals and Id alone, followed by the added-items check and any
		/// ICanExtendEntityEquals extension.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (!base.Equals(obj)) return false;
			var toCompare = (DestinatarioParametricoFW)obj;
			if (!object.Equals(this.Id, toCompare.Id)) return false;

			if (!CustomEqualityEvaluationForAddedItems(toCompare)) return false;

			var canExtend = this as ICanExtendEntityEquals<DestinatarioParametricoFW>;
			if(canExtend == null) {
				return true;
			}
			return canExtend.ExtendEquals(toCompare);
		}

		public override int GetHashCode()
		{
			// Hash from Id only, the same part Equals compares, optionally XORed with the
			// extension's hash.
			var baseValue = this.Id.GetHashCode();

			var canExtend = this as ICanExtendEntityEquals<DestinatarioParametricoFW>;
			if(canExtend == null) {
				return baseValue;
			}
			return baseValue ^ canExtend.ExtendGetHashCode();
		}

		public static bool operator ==(DestinatarioParametricoFW obj, DestinatarioParametricoFW other)
		{
			// A null left side equals only a null right side; otherwise Equals decides.
			if (object.ReferenceEquals(obj, null)) return object.ReferenceEquals(other, null);
			return obj.Equals(other);
		}

		public static bool operator !=(DestinatarioParametricoFW obj, DestinatarioParametricoFW other)
		{
			return !(obj == other);
		}

		#endregion
		public override IEntityKey CreateKey() {
			return  new DestinatarioParametricoFWKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity) {
			return  new DestinatarioParametricoFWKey((DestinatarioParametricoFW)currentEntity);
		}

		#region ExtensionMethods

		#region ElaborateQuery Method
		public IList<IDictionary<string, string>> ElaborateQuery(string args, System.Collections.Generic.IDictionary<string, object> paramsValues)
		{
			// Null or empty args and null paramsValues are rejected before any work.
			if (string.IsNullOrEmpty(args)) {
				throw new ArgumentNullException("args");
			}
			if (paramsValues == null) {
				throw new ArgumentNullException("paramsValues");
			}
			IList<IDictionary<string, string>> toReturn
				= new List<IDictionary<string, string>>();
			string query = this.Query;
			// Query is required, so an entity without one throws with its Id rather than returning
			// an empty list.
			if(string.IsNullOrEmpty(query)){
				string msg = string.Format("Expected NOT NULL 'Query' for DestinatarioParametricoFW with id '{0}'", this.Id);
				throw new InvalidOperationException(msg);
			}

			string[] splitted = args.Split('|');
			var arr = MatrixCreate(splitted.Length, 3);
			for (int i = 0; i < splitted.Length; i++)
			{
				string curr = splitted[i];
				// A segment needs at least three '='-separated parts, or the index 2 access throws
				// IndexOutOfRangeException; parts after the third are ignored, and a placeholder
				// cannot itself contain '='.
				string[] subSplit = curr.Split('=');
				arr[i][0] = subSplit[0];
				arr[i][1] = subSplit[1];
				string paramKey = subSplit[2];
				// An empty key leaves arr[i][2] null, which later binds as DBNull.Value.
				if (!string.IsNullOrEmpty(paramKey)) {
					paramKey = paramKey.Replace("<<", string.Empty).Replace(">>", string.Empty);
					if (!paramsValues.ContainsKey(paramKey))
					{
						if (Logger.IsWarnEnabled()) {
							Logger.Warn("Argument '{0}' not found in the dictionary. Elaboration failed!", paramKey);
						}
						// A named key missing from paramsValues stops the whole elaboration: the
						// still-empty list is returned and the query never runs.
						return toReturn;
					}
					// Convert.ToString turns each value into text, so every non-null parameter is
					// bound as a string.
					arr[i][2] = Convert.ToString(paramsValues[paramKey]);
				}
			}

			// Each placeholder, with the quotes around it if any, becomes a parameter of its value.
			for (int i = 0; i < arr.GetLength(0); i++) {
				// Row i becomes @p{i} even when its placeholder does not occur in Query, so
				// parameter names line up with the binding loop below.
				query = query.Replace("'" + arr[i][0] + "'", "@p" + i).Replace(arr[i][0], "@p" + i);
			}

			var session = FrameworkServices.Session;
			var connProvider = session.ConnectionProvider;
			using (var wrContext = connProvider.Wrap())
			{
				var connection = wrContext.Connection;
				using (var command = connection.CreateCommand())
				{
					command.CommandText = query;
					// Creates one parameter per args segment, in segment order.
					for (int i = 0; i < arr.GetLength(0); i++) {
						var parameter = command.CreateParameter();
						parameter.ParameterName = "@p" + i;
						parameter.Value = (object)arr[i][2] ?? DBNull.Value;
						command.Parameters.Add(parameter);
					}
					// Database errors are not caught here and reach the caller.
					using (var reader = command.ExecuteReader())
					while (reader.Read())
					{
						var dic = new Dictionary<string, string>();
						for (int i = 0; i < reader.FieldCount; i++)
						{
							// Keys are the column names the reader reports; a repeated name keeps
							// the value of the last such column, and every value is turned into a
							// string.
							dic[reader.GetName(i)] = Convert.ToString(reader[i]);
						}

						toReturn.Add(dic);
					}
				}
			}
			return toReturn;
		}

		/// <summary>
		/// Builds a jagged array of rows arrays, each with cols null slots. ElaborateQuery calls it
		/// with three columns and one row per segment, then reads the row count through
		/// GetLength(0).
		/// </summary>
		private string[][] MatrixCreate(int rows, int cols) {
			string[][] toReturn = new string[rows][];
			for (int i = 0; i < rows; i++) {
				toReturn[i] = new string[cols];
			}
			return toReturn;
		}

		#endregion

		#endregion
	}
}
