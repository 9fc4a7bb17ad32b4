/*
 * Lists three ways an instance is referenced, static, owned or none, as a serializable enum.
 */
using System;

namespace Ox.Framework.Sys.Interfaces
{
    [Serializable]
    public enum ReferenceInstanceClassType
    {
		Static = 0,
		Owner = 1,
		None = 2,
	}
}
