/*
 * Serves as a cache key that pairs an entity name and a parameter dictionary with a stored result
 * list. Two instances match when their names are equal and their dictionaries hold the same
 * key-value pairs in any order, and the hash is built to agree with that.
 */
using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.Dal
{
	// class holds cached information
	class CachedInfo : IEquatable<CachedInfo>
	{
		readonly string entityName;
		readonly Dictionary<string, object> nameValueParameters;

		/// <summary>
		/// The list takes no part in equality or hashing, so only the name and the parameters
		/// identify an entry.
		/// </summary>
		readonly object entityList;
		public object EntityList { get { return this.entityList; } }

		public CachedInfo(string entityName, Dictionary<string, object> nameValueParameters, object entityList)
		{
			this.entityName = entityName;
			this.nameValueParameters = nameValueParameters;
			this.entityList = entityList;
		}

		public bool Equals(CachedInfo other) 
		{
			if (other == null || GetType() != other.GetType())
			{
				return false;
			}
			
			if (ReferenceEquals(this, other)) return true;

			if (this.entityName != other.entityName) return false;
			if (this.nameValueParameters == null && other.nameValueParameters == null) return true;
			if (this.nameValueParameters == null || other.nameValueParameters == null) return false;
			// Once counts agree, finding every key of this dictionary in the other with an equal
			// value proves the pairs are identical.
			if (this.nameValueParameters.Count != other.nameValueParameters.Count) return false;
			
			foreach (var wp in this.nameValueParameters)
			{
				var key = wp.Key;
				var value = wp.Value;

				if (!other.nameValueParameters.ContainsKey(key)) return false;
				if (!object.Equals(other.nameValueParameters[key], value)) return false;
			}

			return true;
		}

		public override int GetHashCode()
		{
			var result = this.entityName.GetHashCode();
			
			if (this.nameValueParameters != null)
			{
				foreach (var p in this.nameValueParameters)
				{
					// XOR ignores enumeration order, so {a:1,b:2} and {b:2,a:1} hash alike, as
					// Equals requires.
					result ^= p.Key.GetHashCode();
					result ^= p.Value == null ? 0 : p.Value.GetHashCode();
				}
			}

			return result;
		}

		public override bool Equals(object obj)
		{
			return this.Equals((CachedInfo)obj);
		}
	}
}
