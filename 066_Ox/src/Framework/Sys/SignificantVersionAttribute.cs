/*
 * Assembly-level attribute, at most one per assembly, holding a SignificantVersion value fixed at
 * construction and readable through a get-only property. A single shared static instance built
 * with SignificantVersion.Default is returned by the Default property.
 */
using System;

namespace Ox.Framework.Sys
{
	#region Classe -  SignificantVersionAttribute
	/// <summary>
	/// Classe -  SignificantVersionAttribute
	/// </summary>
	[AttributeUsage(AttributeTargets.Assembly, AllowMultiple=false, Inherited=true)]
	public sealed class SignificantVersionAttribute  : PRISATROBaseAttribute
	{
		#region Members
		/// <summary>
		/// Created once, when the class is first used, and then shared by every reader of Default.
		/// </summary>
		static private SignificantVersionAttribute _default = new SignificantVersionAttribute(SignificantVersion.Default);

		SignificantVersion _SignificantVersion;

		#endregion

		#region Properties
		public SignificantVersion SignificantVersion 
		{ 
			get { return _SignificantVersion;} 
		}

		public static SignificantVersionAttribute Default
		{
			get { return _default;}
		}
		#endregion

		#region Constructeurs
		public  SignificantVersionAttribute(SignificantVersion _SignificantVersion) 
		{
			this._SignificantVersion = _SignificantVersion;
		}
		#endregion

	}
	#endregion
}
