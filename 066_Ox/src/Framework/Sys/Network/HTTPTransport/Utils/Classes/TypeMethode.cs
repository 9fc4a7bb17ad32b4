/*
 * HTTP method choices carrying display labels and descriptions as attributes, plus a single
 * content type value.
 */
using System;
using Ox.Framework.Sys.Utils;

namespace Ox.Framework.Sys.Network.HTTPTransport.Utils.Classes
{
	[Serializable]
    public enum TypeMethode
    {
		[EnumDescription("Http Post")]
		[EnumLibelle("HttpPost")]
		POST = 0,
		[EnumLibelle("HttpGet")]
		[EnumDescription("Http Get")]
		GET = 1
	}

	public enum DefineContentType
	{
		Formulaire
	}
}
