#region using
using System;
using System.Collections;
using System.Collections.Generic;

using Ox.Framework.Sys;
using Ox.Framework.Sys.Interfaces;
#endregion

namespace Ox.Framework.Sys
{
	/// <summary>
	/// Permet de créer des comparateur supportant Object, pour les Object (cs dérivés de base, préférer TObjectComparer)
	/// </summary>
	[Serializable]
	public abstract class AbstractObjectComparer<T> : PRISATROObject, IITCObjectComparer<T>
	{	
		private const string STR_NotImplemented="{0} not implemented ({1}) : {2}";

		/// <summary>
		/// Null is never passed in here; the callers check for null first.
		/// </summary>
		private static void CheckType(object obj, string nameParam)
		{
			if (!(obj is T))
			{
						
				throw new PRISATROArgumentException(String.Format(STR_NotImplemented, nameParam, obj.GetType().FullName, typeof(T).FullName)) ;
			}	

		}
		/// <summary>
		/// Méthode de comparaison (implémente "IComparer" permet de renseigner la propriété "Comparer")
		/// </summary>
		/// <param name="x">Valeur 1</param>
		/// <param name="y">Valeur 2</param>
		/// <returns>
		/// Retourne -1  si x est inférieur
		/// Retourne  0  si x et y sont semblables
		/// Retourne +1  si x est supérieur
		/// </returns>
		int System.Collections.IComparer.Compare(object x, object y)
		{
			// A null argument skips the type check and reaches Compare(T,T) as default(T), so
			// derived comparers must accept null.
			if (x != null) CheckType(x, "x");

			if (y != null) CheckType(y, "y");


			return Compare((T)x, (T)y);
		}

		bool System.Collections.IEqualityComparer.Equals(object x, object y)
		{
			if (x != null) CheckType(x, "x");
			
			if (y != null) CheckType(y, "y");
			
			
			return Equals((T)x, (T)y);
		}
		

      
		int  System.Collections.Generic.IEqualityComparer<T>.GetHashCode(T obj)
		{
			return DoGetHashCode(obj);
		}

		public int GetHashCode(object obj)
		{
			// The non-generic path rejects null, while the generic GetHashCode passes null
			// straight to DoGetHashCode.
			if (obj==null) throw new PRISATROArgNullException("obj");
			CheckType(obj, "obj");

			return DoGetHashCode((T)obj);
		}

		public override int GetHashCode()
		{
		return base.GetHashCode();
		}

		#region newGeneric
		/// <summary>
		/// Compares obj with this comparer; a non-T argument returns false.
		/// </summary>
		public sealed override bool Equals(object obj)
		{
			return base.Equals(obj);
		}
		public abstract bool Equals(T x, T y);
		public abstract int Compare(T x, T y);
		#endregion

		#region DoGetHashCode
		/// <summary>
		/// Méthode à redéfinir pour le calcul du hashtable
		/// </summary>
		/// <returns>code de hashage</returns>
		protected abstract int DoGetHashCode( T obj);
		#endregion




		#region RefClass
		// **************** RefClass ************************ //

		#region Constructor
		// **************** Constructeur ************************ //
		protected AbstractObjectComparer() {}
		#endregion

		#endregion
	}
}
