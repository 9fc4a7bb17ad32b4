#region Using Directives
using System;

using Ox.Framework.Sys.Interfaces;
#endregion

namespace Ox.Framework.Sys
{
	/// <summary>
	/// Classe racine de l'arbre des Attributs
	/// </summary>
	[Serializable]
	public abstract class PRISATROBaseAttribute : Attribute, IITCAttribute
	{
	}
}
