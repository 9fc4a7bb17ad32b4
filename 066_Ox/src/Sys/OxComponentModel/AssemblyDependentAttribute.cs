/*
 * Abstract base for attributes that declare a dependency on an assembly. It can be placed on any
 * target, repeated, and is not inherited. Its only state is an optional SignificantVersion compare
 * mode, set by subclasses through the protected setter or constructor. The parameterless
 * constructor leaves the mode null.
 */
using System;
using System.IO.Compression;
using System.Reflection.Emit;
using Ox.Sys.ModelException;
using Ox.Framework.Sys.Utils;
using System.Runtime;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Security;
using System.Security.Policy;
using System.Security.Permissions;
using Ox.Framework.Sys;
using Ox.Framework.Sys.PRISATROReflection;

namespace Ox.Sys.OxComponentModel
{
	/// <summary>
	/// Attribut définissant une dépendance avec une assembly.
	/// </summary>
	[AttributeUsage(AttributeTargets.All, AllowMultiple = true, Inherited = false)]
	public abstract class AssemblyDependentAttribute : OxBaseAttribute
	{
		#region Properties

		private Nullable<SignificantVersion> _CompareMmode;
		public Nullable<SignificantVersion> CompareMode
		{
			get
			{
				return this._CompareMmode;
			}
			protected set
			{
				this._CompareMmode = value;
			}
		}
		#endregion

		#region Constructors

		protected AssemblyDependentAttribute() : this(null)
		{
		}

		protected AssemblyDependentAttribute(Nullable<SignificantVersion> significantVersion)
		{
			this._CompareMmode = significantVersion;
		}
		#endregion
	}
}
