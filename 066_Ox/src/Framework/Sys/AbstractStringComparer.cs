#region Using Directives
using System;
using System.Security.Cryptography;
using System.Runtime.CompilerServices; 
using Microsoft.Win32;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Interfaces;

#endregion

namespace Ox.Framework.Sys
{
	/// <summary>
	/// Class qui permet de créer des comparateur de chaîne personalisé
	/// </summary>
	[Serializable]
	public abstract class AbstractStringComparer:AbstractObjectComparer<string>, IITCStringComparer
	{
		protected AbstractStringComparer():base(){}
	}
}
