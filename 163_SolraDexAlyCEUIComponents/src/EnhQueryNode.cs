/*
 * Holds one serializable query column, identified by a required alias and carrying its
 * description, ordering, visibility, type, entity mapping and an optional range value list.
 * Callers read and write it through string keys in GetPropertyValue and SetPropertyValue. Three
 * keys can be read, and only the selected key can be written, which maps to the inverse of Hidden.
 * Unknown keys are logged as errors when error logging is on, and are always rejected with an
 * exception.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.UI.Components
{
	/// <summary>
	/// IsReference keeps object identity in the serialized graph, so a node shared by several
	/// holders is written once.
	/// </summary>
	[DataContract(IsReference = true)]
	public class EnhQueryNode : ICloneable, IGetSetPropertyValue, IGetPropertyValue
	{
		private static readonly ILogManager Logger = FrameworkServices.Logger;

		public EnhQueryNode(string alias)
		{
			// An empty alias is rejected too, with the same exception type as null.
			if (string.IsNullOrEmpty(alias))
			{
				throw new ArgumentNullException("alias");
			}
			Alias = alias;
			// New nodes start unordered; callers change OrderType afterwards.
			OrderType = OrderTypes.No;
		}

		[DataMember]
		public string Alias { get; private set; }

		[DataMember]
		public string Description { get; set; }

		[DataMember]
		public OrderTypes OrderType { get; set; }

		[DataMember]
		public bool Hidden { get; set; }

		[DataMember]
		public Type Type { get; set; }

		[DataMember]
		public string DefaultValue { get; set; }

		[DataMember]
		public string EntityName { get; set; }

		[DataMember]
		public string PropertyName { get; set; }

		[DataMember]
		public bool IsKey { get; set; }

		public bool IsRangeValue
		{
			// True as soon as any list is assigned, even an empty one.
			get { return RangeValueList != null; }
		}

		[DataMember]
		public RangeValueCollection RangeValueList { get; set; }

		public override string ToString()
		{
			return string.Format("Alias: {0}", Alias);
		}

		/// <summary>
		/// Equality looks only at Alias, Description and Hidden. GetHashCode hashes Alias and
		/// Description alone, so a node keeps its hash when its selection is toggled.
		/// </summary>
		protected bool Equals(EnhQueryNode other)
		{
			return string.Equals(Alias, other.Alias) && string.Equals(Description, other.Description) && Hidden == other.Hidden;
		}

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
			if (obj.GetType() != GetType())
			{
				return false;
			}
			return Equals((EnhQueryNode)obj);
		}

		public override int GetHashCode()
		{
			unchecked
			{
				// Alias is non-null for constructed nodes, so it needs no null check here.
				int hashCode = Alias.GetHashCode();
				// A null Description contributes 0, so the hash then depends on Alias alone.
				hashCode = (hashCode * 397) ^ (Description != null ? Description.GetHashCode() : 0);
				return hashCode;
			}
		}

		public object Clone()
		{
			// The copy is shallow, so the clone and the original share the same Type and
			// RangeValueList instances.
			return MemberwiseClone();
		}

		public object GetPropertyValue(string propertyName)
		{
			switch (propertyName)
			{
				case "EnhQEditLayoutNotGenCO_Descrizione":
					return Description;
				case "EnhQEditLayoutNotGenCO_Tipologia":
					// Type must be set before this key is read.
					return Type.ToString();
				case "EnhQEditLayoutNotGenCO_Selezionato":
					return !Hidden;
			}

			var msg = string.Format("EnhQueryNode.GetPropertyValue: propertyName {0} unhandled", propertyName);
			if (Logger.IsErrorEnabled())
			{
				Logger.Error(msg);
			}
			throw new ArgumentOutOfRangeException("propertyName", propertyName, msg);
		}

		public void SetPropertyValue(string propertyName, object value)
		{
			if (propertyName == "EnhQEditLayoutNotGenCO_Selezionato")
			{
				// Convert.ToBoolean turns 0 or null into false, so either one sets Hidden to true.
				Hidden = !Convert.ToBoolean(value);
				return;
			}

			// Keys that are only readable, such as the description key, also end up here.
			var msg = string.Format("EnhQueryNode.SetPropertyValue: propertyName {0} unhandled", propertyName);
			if (Logger.IsErrorEnabled())
			{
				Logger.Error(msg);
			}
			throw new ArgumentOutOfRangeException("propertyName", propertyName, msg);
		}
	}
}
