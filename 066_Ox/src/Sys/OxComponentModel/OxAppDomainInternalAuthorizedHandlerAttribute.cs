/*
 * Repeatable assembly-level attribute that names an assembly by string. The name is required and
 * fixed at construction. LoadAssembly is a separate settable flag that, per its comment, asks for
 * the assembly to be loaded for information.
 */
using System;
using Ox.Framework.Sys.Utils;
using Ox.Sys.Ressources;
using Ox.Sys.ModelException;

namespace Ox.Sys.OxComponentModel
{
	[AttributeUsage(AttributeTargets.Assembly , Inherited=false , AllowMultiple=true)]
	public sealed class OxAppDomainInternalAuthorizedHandlerAttribute : OxBaseAttribute
	{
		#region public bool LoadAssembly { get; set; }

		private  bool loadAssembly;

		/// <summary>
		/// Get or Set true if load assembly for info
		/// </summary>
		public bool LoadAssembly
		{
			get { return loadAssembly; }
			set { loadAssembly = value; }
		}
		#endregion
		#region public string Assembly { get; }

		private readonly string assembly;

		/// <summary>
		/// Get Assembly name
		/// </summary>
		public string Assembly
		{
			get { return assembly;}
		}
		#endregion

		public OxAppDomainInternalAuthorizedHandlerAttribute( string assembly )
		{
			// Names that STRUtils.IsNullOrWhiteSpace flags are refused with OxArgumentException,
			// so the Assembly property is set only from an accepted string.
			if ( STRUtils.IsNullOrWhiteSpace ( assembly ) )
			{
				throw new OxArgumentException ( "not defined : assembly" );
			}
			this.assembly = assembly;
		}
	}


}
