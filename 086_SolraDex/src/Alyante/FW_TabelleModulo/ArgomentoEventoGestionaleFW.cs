/*
 * Maps one row of the FW8J_MONARGDESCR table as an entity keyed by ArgFw8m plus IdattmonFw8e, and
 * evaluates its stored SQL text against values supplied by the caller. Property setters raise
 * change notifications only when the value actually changes. Assigning the
 * ArgomentoBaseEventoGestionale relation copies its Arg into ArgFw8m, and assigning Parent copies
 * the parent's Idattmon into IdattmonFw8e, so both key parts follow their related entities. The
 * nested key class reads and writes through to its owning entity when it has one.
 * CalculateExpression first calls ParseCommand to turn <<name>> placeholders into @pN parameters,
 * then runs the result on the session connection and returns the scalar.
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
	using System.Text.RegularExpressions;
	using SolraDex.AlyCE.Services;

	[MetadataType(typeof(ArgomentoEventoGestionaleFW_Validations))]
	[DataContract(IsReference=true)]
	public class ArgomentoEventoGestionaleFW : SolraDex.AlyCE.DomainModel.BaseEntity, SolraDex.AlyCE.DomainModel.IEntityWithTypedKey<ArgomentoEventoGestionaleFW.ArgomentoEventoGestionaleFWKey> {
	
		/// <summary>
		/// Shared by all instances; it is set once in the static constructor and used by
		/// CalculateExpression and ParseCommand to log warnings and errors.
		/// </summary>
		private static readonly SolraDex.AlyCE.Shared.Diagnostics.ILogManager Logger;

		#region Informations
		/// <summary>
		/// Property and entity-set names as string constants, so callers can name members without
		/// repeating literals; the relation sits apart under its own region.
		/// </summary>
		public static class Informations
		{
		#region Standard
			public const string EntityName = "ArgomentoEventoGestionaleFW";
			public const string EntitySetName = "ArgomentoEventoGestionaleFWSet";
			public const string ArgFw8m = "ArgFw8m";
			public const string Comandosql = "Comandosql";
			public const string Datatype = "Datatype";
			public const string Descr = "Descr";
			public const string FlgStdprs = "FlgStdprs";
			public const string IdattmonFw8e = "IdattmonFw8e";
			public const string Order = "Order";
			public const string Parent = "Parent";
		#endregion
		#region ExternalRelations
			public const string ArgomentoBaseEventoGestionale = "ArgomentoBaseEventoGestionale";
		#endregion
		}
		#endregion

		#region DatabaseInformations
		/// <summary>
		/// Column names for the scalar properties. Parent and the external relation have no column
		/// of their own here; their values are stored through IdattmonFw8e and ArgFw8m, which their
		/// setters fill.
		/// </summary>
		public static class DatabaseInformations
		{
		#region Standard
			/// <summary> Table MONARGDESCR name </summary>
			public const string TableName = "FW8J_MONARGDESCR";
			/// <summary> Property ArgFw8m mapped on field FW8J_ARG_FW8M </summary>
			public const string ArgFw8m = "FW8J_ARG_FW8M";
			/// <summary> Property Comandosql mapped on field FW8J_COMANDOSQL </summary>
			public const string Comandosql = "FW8J_COMANDOSQL";
			/// <summary> Property Datatype mapped on field FW8J_DATATYPE </summary>
			public const string Datatype = "FW8J_DATATYPE";
			/// <summary> Property Descr mapped on field FW8J_DESCR </summary>
			public const string Descr = "FW8J_DESCR";
			/// <summary> Property FlgStdprs mapped on field FW8J_FLGSTDPRS </summary>
			public const string FlgStdprs = "FW8J_FLGSTDPRS";
			/// <summary> Property IdattmonFw8e mapped on field FW8J_IDATTMON_FW8E </summary>
			public const string IdattmonFw8e = "FW8J_IDATTMON_FW8E";
			/// <summary> Property Order mapped on field FW8J_ORDER </summary>
			public const string Order = "FW8J_ORDER";
		#endregion
		}
		#endregion

		#region Constructors
		/// <summary>
		/// Runs once before the type is first used. It takes the current log manager and registers
		/// a type description provider, so TypeDescriptor-based metadata lookups on this entity
		/// also see the attributes declared on ArgomentoEventoGestionaleFW_Validations.
		/// </summary>
		static ArgomentoEventoGestionaleFW(){
			Logger = SolraDex.AlyCE.Common.Diagnostics.LogManager.Current;
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(
					new AssociatedMetadataTypeTypeDescriptionProvider(typeof(ArgomentoEventoGestionaleFW),
							typeof(ArgomentoEventoGestionaleFW_Validations)), typeof(ArgomentoEventoGestionaleFW));
		}

		public ArgomentoEventoGestionaleFW() : base() {
		}
		#endregion

		#region Standard Properties

		/// <summary>
		/// There are no comments for Property ArgFw8m in the schema.
		/// </summary> 
		[MaxTextLengthAttribute(10)]
		[DataMember]
		[Mandatory]
		public string ArgFw8m {
			get
			{
				return _argFw8m;
			}
			set
			{
				// object.Equals on two equal strings returns true, so reassigning the same text
				// raises neither OnPropertyChanging nor OnPropertyChanged; each of the other plain
				// setters in this class uses the same guard.
				if (!object.Equals(value, _argFw8m))
				{
					OnPropertyChanging("ArgFw8m");
					_argFw8m = value;
					OnPropertyChanged("ArgFw8m");
				}
			}
		}
		private string _argFw8m;

		/// <summary>
		/// There are no comments for Property Comandosql in the schema.
		/// </summary> 
		[MaxTextLengthAttribute(2000)]
		[DataMember]
		public string Comandosql {
			get
			{
				return _comandosql;
			}
			set
			{
				if (!object.Equals(value, _comandosql))
				{
					OnPropertyChanging("Comandosql");
					_comandosql = value;
					OnPropertyChanged("Comandosql");
				}
			}
		}
		private string _comandosql;

		/// <summary>
		/// There are no comments for Property Datatype in the schema.
		/// </summary> 
		[DataMember]
		[Mandatory]
		public byte Datatype {
			get
			{
				return _datatype;
			}
			set
			{
				if (!object.Equals(value, _datatype))
				{
					OnPropertyChanging("Datatype");
					_datatype = value;
					OnPropertyChanged("Datatype");
				}
			}
		}
		private byte _datatype;

		/// <summary>
		/// There are no comments for Property Descr in the schema.
		/// </summary> 
		[DataMember]
		[MaxTextLengthAttribute(100)]
		public string Descr {
			get
			{
				return _descr;
			}
			set
			{
				if (!object.Equals(value, _descr))
				{
					OnPropertyChanging("Descr");
					_descr = value;
					OnPropertyChanged("Descr");
				}
			}
		}
		private string _descr;

		/// <summary>
		/// There are no comments for Property FlgStdprs in the schema.
		/// </summary> 
		[DataMember]
		[Flag]
		[Mandatory]
		public byte FlgStdprs {
			get
			{
				return _flgStdprs;
			}
			set
			{
				if (!object.Equals(value, _flgStdprs))
				{
					OnPropertyChanging("FlgStdprs");
					_flgStdprs = value;
					OnPropertyChanged("FlgStdprs");
				}
			}
		}
		private byte _flgStdprs;

		/// <summary>
		/// There are no comments for Property IdattmonFw8e in the schema.
		/// </summary> 
		[Mandatory]
		[DataMember(Name="IdattmonFw8e")]
		internal short IdattmonFw8e {
			// While a Parent is attached, the value comes from the parent's Idattmon property
			// rather than from the backing field, so the field is only read for an entity without
			// a parent.
			get
			{
				if (this.Parent != null){
					var value = this.Parent.GetPropertyValue("Idattmon");
					return (short)value;
				}
				return _idattmonFw8e;
			}
			private set
			{
				// Notifications and the CurrentKey update happen only for a changed value on an
				// entity with no Parent; otherwise the field is written silently. Example: the
				// Parent setter assigns IdattmonFw8e after Parent is already non-null, so only
				// _idattmonFw8e changes, and the getter keeps reading the parent anyway.
				if (!object.Equals(value, _idattmonFw8e)
				# region Is Standalone Key
						&& this.Parent == null
				# endregion
						)
				{
					OnPropertyChanging("IdattmonFw8e");
					_idattmonFw8e = value;

					// Keeps the key object in step with the entity. If the key's owner is this
					// entity, its setter writes back into IdattmonFw8e; the value then equals the
					// field just set, so the else branch only stores it again and no loop occurs.
					this.CurrentKey.IdattmonFw8e = value;
					OnPropertyChanged("IdattmonFw8e");
				}
				else {
					_idattmonFw8e = value;
				}
			}
		}
		private short _idattmonFw8e;

		/// <summary>
		/// There are no comments for Property Order in the schema.
		/// </summary> 
		[DataMember]
		[Mandatory]
		public short Order {
			get
			{
				return _order;
			}
			set
			{
				if (!object.Equals(value, _order))
				{
					OnPropertyChanging("Order");
					_order = value;
					OnPropertyChanged("Order");
				}
			}
		}
		private short _order;
		#endregion

		#region Navigation Properties
		/// <summary>
		/// Entity key
		/// </summary>
		public ArgomentoEventoGestionaleFWKey CurrentKey {
			// Cast to the typed key; both CreateKey overrides below return only this key type.
			get { return (ArgomentoEventoGestionaleFWKey)((IEntityWithKey)this).CurrentKey; }
		}

		/// <summary>
		/// There are no comments for EventoGestionaleFW in the schema.
		/// </summary>
		[DataMember]
		public EventoGestionaleFW Parent {
			// Held on the base entity's ParentEntity rather than in a field of this class; the
			// as-cast gives null if the parent is of another entity type.
			get { return ((IEntity)this).ParentEntity as EventoGestionaleFW; }
			internal set
			{
				if (!object.Equals(value, ((IEntity)this).ParentEntity))
				{
					OnPropertyChanging("Parent");
					((IEntity)this).ParentEntity = value;
					// Clearing Parent leaves IdattmonFw8e at its last value, which the getter then
					// reads from the field.
					if (value != null) {
						IdattmonFw8e = (short)Parent.GetPropertyValue("Idattmon");
					}
					OnPropertyChanged("Parent");
				}
			}
		}
			
		/// <summary>
		/// There are no comments for ArgomentoBaseEventoGestionaleFWSet in the schema.
		/// </summary>
		[DataMember]
		[Mandatory]
		[ExternalRelation]
		public ArgomentoBaseEventoGestionaleFW ArgomentoBaseEventoGestionale {
			get
			{
				return _argomentoBaseEventoGestionale;
			}
			set
			{
				if (!object.Equals(value, _argomentoBaseEventoGestionale))
				{
					OnPropertyChanging("ArgomentoBaseEventoGestionale");
					_argomentoBaseEventoGestionale = value;
					// Assigning the relation overwrites ArgFw8m with the related entity's Arg
					// value, and clearing it resets ArgFw8m to null, so a key part set by hand is
					// replaced either way.
					if (value != null) {
						ArgFw8m = (string)ArgomentoBaseEventoGestionale.GetPropertyValue("Arg");
					}
					else {
						ArgFw8m = default(string);
					}
					OnPropertyChanged("ArgomentoBaseEventoGestionale");
				}
			}
		}
		private ArgomentoBaseEventoGestionaleFW _argomentoBaseEventoGestionale;

		/// <summary>
		/// Loads the fields of the 'ArgomentoBaseEventoGestionaleFW' from an explicitly specified key.
		/// </summary>
		public void SetExternal_ArgomentoBaseEventoGestionale_FromKey(ArgomentoBaseEventoGestionaleFW.ArgomentoBaseEventoGestionaleFWKey externalKey) {
			// Passes the relation name, the same text as the Informations constant, together with
			// the key to the base LoadExternal.
			base.LoadExternal("ArgomentoBaseEventoGestionale", externalKey);
		}
		#endregion

		#region Key
		/// <summary>
		/// Entity key definition
		/// </summary>
		[DataContract(IsReference=true)]
		public class ArgomentoEventoGestionaleFWKey : SolraDex.AlyCE.DomainModel.BaseKey {
			
			#region	fields
			private string _argFw8m;
			private short _idattmonFw8e;
			#endregion
			
			#region	ctors
			public ArgomentoEventoGestionaleFWKey() : base()
			{
			}
			
			/// <summary>
			/// Built with an owning entity, the key reads and writes its parts through that entity;
			/// without one it uses its own fields.
			/// </summary>
			public ArgomentoEventoGestionaleFWKey (ArgomentoEventoGestionaleFW currentEntity) : base(currentEntity) {
			}
			#endregion

			#region	properties
			/// <summary>
			/// There are no comments for ArgFw8m in the schema.
			/// </summary>
			#region	Standard Property
			[DataMember]
			public string ArgFw8m {
				get
				{
					// With an owner, the entity's property is the value returned, and the local
					// field is bypassed.
					if (EntityOwner != null) {
						return ((ArgomentoEventoGestionaleFW)EntityOwner).ArgFw8m;
					}
					return _argFw8m;
				}
				set
				{
					_argFw8m = value;
					if (EntityOwner != null) {
						((ArgomentoEventoGestionaleFW)EntityOwner).ArgFw8m = value;
					}
				}
			}
			#endregion

			/// <summary>
			/// There are no comments for IdattmonFw8e in the schema.
			/// </summary>
			#region	Standard Property
			[DataMember]
			public short IdattmonFw8e {
				get
				{
					if (EntityOwner != null) {
						// Through the owner this returns IdattmonFw8e as the entity computes it,
						// so the key of an entity with a Parent reports the parent's Idattmon.
						return ((ArgomentoEventoGestionaleFW)EntityOwner).IdattmonFw8e;
					}
					return _idattmonFw8e;
				}
				set
				{
					_idattmonFw8e = value;
					if (EntityOwner != null) {
						((ArgomentoEventoGestionaleFW)EntityOwner).IdattmonFw8e = value;
					}
				}
			}
			#endregion
			#endregion
		}
		#endregion
		#region Equality//HashCode//Operators

		/// <summary>
		/// Two entities are equal only if base.Equals accepts them and both key parts match. The
		/// added-items check must then pass, and, when this class implements
		/// ICanExtendEntityEquals, so must the extension's own test.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (!base.Equals(obj)) return false;
			var toCompare = (ArgomentoEventoGestionaleFW)obj;
			if (!object.Equals(this.ArgFw8m, toCompare.ArgFw8m) || !object.Equals(this.IdattmonFw8e, toCompare.IdattmonFw8e)) return false;

			if (!CustomEqualityEvaluationForAddedItems(toCompare)) return false;

			var canExtend = this as ICanExtendEntityEquals<ArgomentoEventoGestionaleFW>;
			if(canExtend == null) {
				return true;
			}
			return canExtend.ExtendEquals(toCompare);
		}

		public override int GetHashCode()
		{
			// XOR of the same two key parts that Equals compares, with 0 for a null ArgFw8m; for
			// example, a null ArgFw8m leaves just IdattmonFw8e.GetHashCode().
			var baseValue = (this.ArgFw8m != null ? this.ArgFw8m.GetHashCode() : 0) ^ this.IdattmonFw8e.GetHashCode();

			var canExtend = this as ICanExtendEntityEquals<ArgomentoEventoGestionaleFW>;
			if(canExtend == null) {
				return baseValue;
			}
			return baseValue ^ canExtend.ExtendGetHashCode();
		}

		public static bool operator ==(ArgomentoEventoGestionaleFW obj, ArgomentoEventoGestionaleFW other)
		{
			// A null left side equals only a null right side; a non-null left side defers to
			// Equals, which receives null for a null right side.
			if (object.ReferenceEquals(obj, null)) return object.ReferenceEquals(other, null);
			return obj.Equals(other);
		}

		public static bool operator !=(ArgomentoEventoGestionaleFW obj, ArgomentoEventoGestionaleFW other)
		{
			return !(obj == other);
		}

		#endregion
		public override IEntityKey CreateKey() {
			return  new ArgomentoEventoGestionaleFWKey();
		}

		public override IEntityKey CreateKey(IEntity currentEntity) {
			return  new ArgomentoEventoGestionaleFWKey((ArgomentoEventoGestionaleFW)currentEntity);
		}

		#region ExtensionMethods

		#region CalculateExpression Methods
		/// <summary>
		/// Returns the first column of the first row that the stored Comandosql yields. It returns
		/// null when Comandosql is null or empty, or when execution fails. Every bound value is the
		/// string form of its dictionary entry.
		/// </summary>
		public object CalculateExpression(System.Collections.Generic.IDictionary<string, object> paramsValues, out string error)
		{			
			if (paramsValues == null)
			{
				throw new ArgumentNullException("paramsValues");
			}
			error = null;
			var sqlCommand = this.Comandosql;

			if (string.IsNullOrEmpty(sqlCommand))
			{
				return null;
			}

			// ParseCommand fills this in parameter order, so index i holds the value for @p{i}.
			var values = new List<object>();
			var sqlCommandParsed = ParseCommand(sqlCommand, paramsValues, values);
			
			// Only connection, command and execution errors are caught; the null check above
			// throws before this block.
			try
			{
				var session = FrameworkServices.Session;
				var connProvider = session.ConnectionProvider;
				// The session provider's wrapper supplies the connection and is disposed when the
				// using block ends.
				using (var wrContext = connProvider.Wrap())
				{
					var connection = wrContext.Connection;
					using (var command = connection.CreateCommand())
					{
						command.CommandText = sqlCommandParsed;
						// Creates one parameter per entry in values, named @p0, @p1 and so on,
						// matching the names ParseCommand wrote into the text.
						for (int i = 0; i < values.Count; i++) {
							var parameter = command.CreateParameter();
							parameter.ParameterName = "@p" + i;
							parameter.Value = values[i];
							command.Parameters.Add(parameter);
						}
						return command.ExecuteScalar();
					}
				}
			}
			catch (Exception ex)
			{
				if (Logger.IsErrorEnabled()) {
					Logger.Error("Error in CalculateExpression of ArgomentoEventoGestionaleFW with id8e '{0}', arg8m '{1}'. Error: '{2}'", 
														this.IdattmonFw8e, this.ArgFw8m, ex);
				}
				// Failures are logged with both key values and turned into a null result, which
				// the caller cannot tell apart from a query that returned no row.
				return null;
			}
		}
		

		private string ParseCommand(string sqlCommand, System.Collections.Generic.IDictionary<string, object> paramsValues, IList<object> values)
		{
			if (paramsValues == null) {
				throw new ArgumentNullException("paramsValues");
			}
			string toReturn = sqlCommand;
			// Matches << followed by one character of any kind, then characters other than <, >
			// and ^, closed by >>; a name therefore needs at least one character.
			Regex regex = new Regex(@"\<\<(.[^<^>]*)\>\>",RegexOptions.IgnoreCase);
			MatchCollection  matches = regex.Matches(sqlCommand);

			// With no placeholder at all, the command is returned unchanged and values stays
			// empty, so it runs without parameters.
			if(matches.Count == 0) {
				if (Logger.IsWarnEnabled()) {
					Logger.Warn("Math failed for Sql command '{0}'", sqlCommand);
				}
				return toReturn;
			}

			foreach (Match item in matches)
			{
				// The key is the matched text with << and >> removed, so <<X>> gives X.
				var paramKey = item.Value.Replace("<<", string.Empty).Replace(">>", string.Empty);
				if (!paramsValues.ContainsKey(paramKey))
				{
					if (Logger.IsWarnEnabled()) {
						Logger.Warn("Match '{0}' not found in the dictionary", paramKey);
					}
					continue;
				}
				// The placeholder, with the quotes around it if any, becomes a parameter of its value.
				toReturn = toReturn.Replace("'" + item.Value + "'", "@p" + values.Count).Replace(item.Value, "@p" + values.Count);
				// values.Count was read in the Replace above before this Add, so the @pN just
				// written and this value share index N.
				values.Add(Convert.ToString(paramsValues[paramKey]));
			}

			return toReturn;
		}
		#endregion

		#endregion
	}
}
