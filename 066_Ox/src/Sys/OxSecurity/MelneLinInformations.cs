/*
 * Holds application-wide constants and a lazily loaded, process-wide AppId pair. The pair is
 * cached in a static nullable field guarded by one shared lock object. SetAppId either stores a
 * given pair or asks the IBuildAppIdProvider to read it from an assembly. RefreshAppId and the
 * provider setter clear the cache, and the two Current properties reload it from the entry
 * assembly on their next read.
 */
using System;
using System.Reflection;
using System.Collections.Generic;
using System.Collections.Specialized;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;

namespace Ox.Sys.OxSecurity
{
	/// <summary>
	/// Classe contenant les information sur les applications
	/// </summary>
	public static class MelneLinInformations
	{
	
		#region FilesSupported
		public sealed class FilesSupported
		{
			public const int MaxLenthImageRequest = 2097152;
			public const int MaxLenthImageFile = 1048576;
			public const int MinLenthImageFile = 10000;
			public const int MaxLenthImageFileK = 1024;
			
			internal const string Ext_Bmp = ".bmp";
			internal const string Ext_Gif = ".gif";
			internal const string Ext_Jpg = ".jpg";
			internal const string Ext_Jpeg = ".jpeg";
			internal const string Ext_Png = ".png";
			internal const string Ext_Tif = ".tif";
			internal const string Ext_Tiff = ".tiff";
			internal const string Ext_Doc = ".doc";
			internal const string Ext_Docx = ".docx";
			internal const string Ext_Eps = ".eps";
			internal const string Ext_Mid = ".mid";
			internal const string Ext_Mov = ".mov";
			internal const string Ext_Mp3 = ".mp3";
			internal const string Ext_Mpg = ".mpg";
			internal const string Ext_Mpeg = ".mpeg";
			internal const string Ext_Pcx = ".pcx";
			internal const string Ext_Pdf = ".pdf";
			internal const string Ext_Pps = ".pps";
			internal const string Ext_Ppt = ".ppt";
			internal const string Ext_Swf = ".swf";
			internal const string Ext_Wav = ".wav";
			internal const string Ext_Wri = ".wri";
			internal const string Ext_Xls = ".xls";
			internal const string Ext_Zip = ".zip";
			internal const string Ext_Htm = ".htm";
			internal const string Ext_Html = ".html";
			internal const string Ext_Txt = ".txt";
			internal const string Ext_Rtf = ".rtf";
			internal const string Ext_Xml = ".xml";
		 
			/// <summary>
			/// Built once, by init, when the class is first used; IsSuppoted and ExtensionsArray
			/// both read this one collection.
			/// </summary>
			private static StringCollection exts = init();
			
			private static StringCollection init()
			{
				return new StringCollection()
				{
					Ext_Bmp,
					Ext_Gif,
					Ext_Jpg,	
					Ext_Jpeg,	
					Ext_Png,	
					Ext_Tif,	
					Ext_Tiff,	
					Ext_Doc,
					Ext_Docx,
					Ext_Eps,	
					Ext_Mid,
					Ext_Mov,	
					Ext_Mp3,
					Ext_Mpg,	
					Ext_Mpeg,	
					Ext_Pcx,	
					Ext_Pdf,	
					Ext_Pps,	
					Ext_Ppt,	
					Ext_Swf,	
					Ext_Wav,	
					Ext_Wri,	
					Ext_Xls,	
					Ext_Zip,	
					Ext_Htm,	
					Ext_Html,	
					Ext_Txt,	
					Ext_Rtf,	
					Ext_Xml
				};
			}

			/// <summary>
			/// Builds a new array from the collection on every read, so callers that change the
			/// array do not change the supported list.
			/// </summary>
			public static string[] ExtensionsArray
			{
				get
				{
					return CollectionUtils.ListToArray<string>(exts);
				}
			}
			
			/// <summary>
			/// StringCollection.Contains is case sensitive, so the argument is lowered first:
			/// ".PNG" becomes ".png" and matches, while "png" without the dot does not.
			/// </summary>
			public static bool IsSuppoted(string ext)
			{
				try
				{
					return exts.Contains(ext.ToLower());
				}
				catch(Exception e)
				{
					// A null argument fails inside the try on ToLower, so it is identified here
					// and rethrown as an argument-null error; any other failure becomes an
					// argument error.
					if(ext == null)
					{
						throw new OxArgumentNullException("ext", e);
					}
					else
					{
						throw new OxArgumentException("ext", e);
					}
				}
			}
		}
		#endregion 
		
		#region HttpFields
		public sealed class HttpFields
		{
			public const string Method = "Method";
			public const string Data = "Data";
			public const string AppID = "AppId";
			public const string Token = "Token";
			public const string SOAPAction = "SOAPAction";
		}
		#endregion
	
		#region Accès au CHamps AppID dans les Métadonnées d'assembly
			static private object internalStaticObjectShync;
			
			/// <summary>
			/// Created lazily with Interlocked.CompareExchange, so threads racing on the first read
			/// all end up locking the same object; an object built by a losing thread is discarded.
			/// </summary>
			static private object InternalStaticObjectShync
			{
				get
				{
					if(internalStaticObjectShync == null)
					{
						System.Threading.Interlocked.CompareExchange(ref internalStaticObjectShync, new object(), null);
					}
					return internalStaticObjectShync;
				}
			}

			/// <summary>
			/// Null means not loaded yet; the key half backs CurrentUAppId and the value half backs
			/// CurrentAppId.
			/// </summary>
			static private Nullable<KeyValuePair<string, string>> _AppID = null;
		
			static MelneLinInformations()
			{
			}
			
			/// <summary>
			/// Only clears the cache; the next read of a Current property reloads it from the entry
			/// assembly.
			/// </summary>
			static internal void RefreshAppId()
			{
				lock(InternalStaticObjectShync)
				{
					_AppID = null;
				}				
			}
		
			static private IBuildAppIdProvider _BuildAppIdProvider = null;
			static internal IBuildAppIdProvider BuildAppIdProvider
			{
				get { return _BuildAppIdProvider; }
				[System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags=System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
				set
				{
					lock(InternalStaticObjectShync)
					{
						if(value == null)
						{
							throw new OxArgumentNullException("BuildAppIdProvider");
						}
						_BuildAppIdProvider = value;
						_AppID = null;
					}
				}
			}
		
			static public void SetAppId(KeyValuePair<string, string> appID)
			{
				// The cache is cleared before validation, so a rejected pair leaves it empty
				// rather than holding the previous value.
				RefreshAppId();
				lock(InternalStaticObjectShync)
				{
					// Both halves are trimmed and must be non-empty after trimming; for example ("
					// x ", "y") is stored as ("x", "y"), while (" ", "y") throws.
					string key = STRUtils.Trim(appID.Key);
					if(STRUtils.IsNullOrEmpty(key))
					{
						throw new OxArgumentNullException("appID.key");
					}
					string value = STRUtils.Trim(appID.Value);
					if(STRUtils.IsNullOrEmpty(value))
					{
						throw new OxArgumentNullException("appID.Value");
					}
					_AppID = new KeyValuePair<string, string>(key, value);
				}
			}
			
			/// <summary>
			/// Renseigne l'AppId à partir de l'assemblage spécifié
			/// </summary>
			static public KeyValuePair<string, string> SetAppId(Assembly assembly)
			{
				lock(InternalStaticObjectShync)
				{
					// With no provider set, the default BuildAppIdProvider is created here and
					// kept for later calls.
					if(_BuildAppIdProvider == null)
					{
						_BuildAppIdProvider = new BuildAppIdProvider();
					}
					_AppID = _BuildAppIdProvider.GetAssemblyAppId(assembly);
					return _AppID.Value;
				}
			}
		
			/// <summary>
			/// Identifiant en clair d'une application contenu dans un attribut sur l'assembly
			/// </summary>
			static public string CurrentUAppId
			{
 				[System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags=System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
 
				get
				{
					// The first read loads the pair from the entry assembly; later reads use the
					// cached pair until it is cleared.
					if(!_AppID.HasValue)
					{
						SetAppId(AssemblyUtils.GetEntryAssembly());
					}
					return _AppID.Value.Key;
				}
			}
		
			/// <summary>
			/// Identifiant chiffré d'une application contenu dans un attribut sur l'assembly
			/// </summary>
			static public string CurrentAppId
			{
 				[System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags=System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
				get
				{
					if(!_AppID.HasValue)
					{
						SetAppId(AssemblyUtils.GetEntryAssembly());
					}
					return _AppID.Value.Value;
				}
			}
		#endregion
	}
}
