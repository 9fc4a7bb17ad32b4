/*
 * Generic comparer that hands ordering and equality to a System.Collections.Comparer bound to one
 * culture, the invariant culture by default, so two values are equal exactly when that comparer
 * returns 0; hashing uses the value's own GetHashCode.
 */
#region Using Directives
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;

using Ox.Framework.Sys;
using Ox.Framework.Sys.Interfaces;
#endregion

namespace Ox.Framework.Sys
{

	/// <summary>
	/// Cette classe permet de comparer Des objets
	/// </summary>
    /// <remarks>Use Comparer pour utilisation CultureInfo</remarks>
	[Serializable]
	public class ObjectComparer<T>: AbstractObjectComparer<T>
	{
		#region Private Fields
		private Comparer comparer;
		#endregion


		public ObjectComparer()
			: this(CultureInfo.InvariantCulture)
		{
		}

		public ObjectComparer(CultureInfo culture):base()
		{
			comparer = new Comparer(culture);
		}

		public override bool Equals(T x, T y)
		{
		    // Equality is derived from ordering, so with the invariant culture Compare("a", "a")
		    // returns 0 and Equals gives true.
		    return comparer.Compare(x, y)==0;
		}

		public override int Compare(T x, T y)
		{
		 return	comparer.Compare(x, y);
		}
    
		#region DoGetHashCode
		protected override int DoGetHashCode(T obj)
		{
			return obj.GetHashCode();
		}
		#endregion
	}
}
