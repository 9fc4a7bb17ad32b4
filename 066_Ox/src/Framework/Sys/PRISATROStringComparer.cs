/*
 * Sealed string comparer that wraps the System.StringComparer given to its constructor and routes
 * ordering, equality (Compare returning 0) and hashing through it, so case and culture rules of
 * that comparer carry over; StringComparerCached builds its case-sensitive instances from this
 * class.
 */
#region Using Directives
using System;
using System.Runtime.CompilerServices; 
using Microsoft.Win32;

using Ox.Framework.Sys;
using Ox.Framework.Sys.Interfaces;
#endregion

namespace Ox.Framework.Sys
{
	/// <summary>
	/// StringComparer basé sur un System.StringComparer
	/// </summary>
	[Serializable]
    public sealed class PRISATROStringComparer: AbstractStringComparer
	{   
        #region Private Fields
        private StringComparer comparer;
        #endregion

		public PRISATROStringComparer(StringComparer comparer)
		{
              this.comparer = comparer;          
		}

		public override bool Equals(string x, string y)
		{
			return comparer.Compare(x,y)==0;
		}

		public override int Compare(string x, string y)
		{
		   return comparer.Compare(x, y);
		}

		protected override int DoGetHashCode(string obj)
		{
			return comparer.GetHashCode( obj);
		}
	}
}
