/*
 * Case-insensitive string comparer built on one System.StringComparer chosen in the constructor:
 * an ignore-case comparer for the given culture, or the invariant-culture ignore-case one by
 * default. Ordering, equality and hashing all go through that same instance, so strings that
 * compare equal, such as "Abc" and "aBC", also get the same hash code.
 */
#region Using Directives
using System;
using Microsoft.Win32;

using System.Globalization;
using Ox.Framework.Sys.Interfaces;
#endregion

namespace Ox.Framework.Sys
{
	/// <summary>
	/// StringComparer insensible à la casse 
	/// </summary>
	[Serializable]
	public class PRISATROInsensitiveStringComparer : AbstractStringComparer
	{
        #region Fields - readonly

        private readonly StringComparer comparer;

        #endregion

        #region Constructors

        public PRISATROInsensitiveStringComparer(CultureInfo culture)
            : base()
        {
            comparer = StringComparer.Create(culture, true);
        }
    
        public PRISATROInsensitiveStringComparer():base()
        {
            comparer =  StringComparer.InvariantCultureIgnoreCase;
        }

        #endregion

        #region Protected methods and functions

        public sealed override bool Equals(string x, string y)
		{
			if (comparer.Compare(x,y) == 0) 
			    return true; 
            return false;
		}

        protected sealed override int DoGetHashCode(string obj)
		{
			return comparer.GetHashCode( obj);
		}

        public sealed override int Compare(string x, string y)
        {
            return comparer.Compare(x, y);
        }
		#endregion
	}
}
