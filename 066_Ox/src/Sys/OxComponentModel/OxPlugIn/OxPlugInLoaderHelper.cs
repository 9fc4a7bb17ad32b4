/*
 * Helpers for finding, configuring and starting plug-ins. They classify which known directory
 * holds the current AppDomain's search path, build an AppDomainSetup from a loader setup, and read
 * or write loader setups as XML. LoadSetupPlugIn accepts either an XML setup file, from which it
 * looks for a matching .dll and then .exe, or a .dll or .exe directly, for which it builds a
 * default setup. File and serialization failures come back as result objects, while an unsupported
 * extension throws.
 */
using System;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Helpers;
using System.IO;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
	#region OxPlugInLoaderHelper

	/// <summary>
	/// Provide function for loading plugin.
	/// </summary>
	public static class OxPlugInLoaderHelper
	{
		#region Constante

		private const string cst_SetupXML = ".xml";
		private const string cst_Exe = ".exe";
		private const string cst_Dll = ".dll";

		#endregion
		#region Constructeur

		static OxPlugInLoaderHelper()
		{
			// Cached once, and used both as the interface to check against and in the error
			// message.
			_FactoryPluginLoaderContract = typeof(IOxFactoryPluginLoader);
		}

		#endregion
		#region Variables statiques

		private static Type _FactoryPluginLoaderContract;

		/// <summary>
		/// Yield type of IOxFactoryPluginLoader
		/// </summary>
		public static Type FactoryPluginLoaderContract
		{
			get { return _FactoryPluginLoaderContract; }
		}

		#endregion
		#region Méthodes statiques

		public static void CheckFactoryPluginLoaderContract(Type typeOfFactory)
		{
			if (typeOfFactory == null)
			{
				throw (new OxArgumentNullException("typeOfFactory"));
			}

			if (!ClassUtils.CheckInterface(_FactoryPluginLoaderContract, typeOfFactory, false))
			{
				// The message names both the rejected type and the contract type.
				throw new OxInvalidCastException(typeOfFactory.FullName + " not implemented " + _FactoryPluginLoaderContract.FullName);
			}
		}

		private static bool IncludeDirectory(string refDirectory, string RelativeSearchPath)
		{
			return (DirUtils.IncludeDirectory(refDirectory, RelativeSearchPath));
		}

		/// <summary>
		/// The checks run in a fixed order: application base, per-user application data, common
		/// application data, then temp. The first match wins, so a path under two of these gets the
		/// earlier mode, and a path under none gives Other.
		/// </summary>
		public static OxPlugInExecutionMode GetExecutionMode(string baseDirectory, string relativeSearchPath)
		{
			if (IncludeDirectory(baseDirectory, relativeSearchPath))
			{
				return OxPlugInExecutionMode.DirectoryApp;
			}
				
			if (IncludeDirectory(UserCourant.Dir_ApplicationData(), relativeSearchPath))
			{
				return OxPlugInExecutionMode.ApplicationData;
			}

			if (IncludeDirectory(AllUsersUtils.Dir_CommonApplicationData(), relativeSearchPath))
			{
				return OxPlugInExecutionMode.CommonApplicationData;
			}

			if (IncludeDirectory(AllUsersUtils.Dir_Temp(), relativeSearchPath))
			{
				return OxPlugInExecutionMode.DirectoryTemp;
			}

			return OxPlugInExecutionMode.Other;
		}

		public static OxPlugInExecutionMode GetCurrentExecutionMode()
		{
			return GetExecutionMode(AppDomain.CurrentDomain.BaseDirectory, AppDomain.CurrentDomain.RelativeSearchPath);
		}

		public static AppDomainSetup CreateAppDomainSetup(string fileName, IOxPlugInLoaderSetup setup)
		{
			AppDomainSetup domainSetup = new AppDomainSetup();

			domainSetup.ApplicationName = setup.ApplicationName;
			domainSetup.PrivateBinPath = FilesUtils.ExtractDirFileName(fileName);
			
			//http://msdn.microsoft.com/en-us/library/ms227360(VS.80).aspx sur True
			domainSetup.ShadowCopyFiles = setup.ShadowCopyFiles ? "true" : "false";

			domainSetup.ConfigurationFile = setup.ConfigurationFile;
			
			// MultiDomainHost lets strong-named assemblies from the global assembly cache be
			// shared between domains instead of being loaded again in each one.
			domainSetup.LoaderOptimization = LoaderOptimization.MultiDomainHost;
			
			return (domainSetup);
		}

		public static AppDomainSetup DefaultAppDomainSetup(string applicationName, string fileName)
		{
			return (CreateAppDomainSetup(fileName, DefaultPlugInSetup(applicationName, fileName)));
		}

		/// <summary>
		/// Shadow copying and config sharing are both off in the default setup.
		/// </summary>
		public static IOxPlugInLoaderSetup DefaultPlugInSetup(string applicationName, string fileName)
		{
			IOxPlugInLoaderSetup result =
				new OxPlugInLoaderSetup(applicationName, fileName)
				{
					ShadowCopyFiles = false,
					SharingConfigFile = false
				};

			return(result);
		}

		public static IOxPlugInLoaderSetup ReadOnLy(IOxPlugInLoaderSetup setup)
		{
			// A setup that is already read-only is returned as is, so read-only wrappers are never
			// stacked.
			if (setup is _IOxPlugInLoaderSetupReadOnly)
			{
				return (setup);
			}

			return (new OxReadOnlyPlugInLoaderSetup(setup));
		}

		public static IResult SaveSetup(string setupFile, IOxPlugInLoaderSetup setup)
		{
			// FileMode.Create truncates an existing file, so a failed save can leave the earlier
			// setup file emptied.
			using (IDataResult<Stream> rs = OxFileUtils.GetStream(setupFile, FileMode.Create, FileAccess.ReadWrite))
			{
				if (rs.IsOk)
				{
					OxPlugInLoaderSetup sup = setup as OxPlugInLoaderSetup;
					bool freeSetup = false;

					// The serializer writes sup.GetType(), so any other implementation is first
					// copied into a concrete OxPlugInLoaderSetup. That temporary copy is freed
					// after a successful save.
					if (sup == null)
					{
						sup = new OxPlugInLoaderSetup(setup);
						freeSetup = true;
					}

					try
					{
						SerializationUtils.SaveXMLToStream(sup.GetType(), sup, rs.Data, false);
					}
					catch (Exception e)
					{
						return OxErrorHelper.GetResultError("SaveSetup", e, true);
					}

					if (freeSetup)
					{
						ClassUtils.FreeAndNull<OxPlugInLoaderSetup>(ref sup);
					}

					return (ResultServiceHelper.NewResultOK());
				}

				// The stream could not be opened, so its status is turned into the returned
				// result.
				return (ResultServiceHelper.NewResult(rs));
			}
		}

		/// <summary>
		/// '@file' contient:
		/// <list type="number">
		/// <item><description>Soit le nom du fichier XML du gestionnaire</description></item>
		/// <item><description>Soit le nom d'un .exe ou d'une DLL</description></item>
		/// </list>
		/// </summary>
		/// <param name="file">.\Ox_OM\RessourceModel\OxGestionnaire.0.0.1.0.xml</param>
		/// <param name="plugInFile">used file</param>
		/// <returns>Setup</returns>
		public static IDataResult<IOxPlugInLoaderSetup> LoadSetupPlugIn(string file, out string plugInFile)
		{
			string fileName = FilesUtils.ExtractFileName(file);
			// The extension is lowercased so that ".DLL" or ".Xml" still match the lowercase
			// constants.
			string ext = STRUtils.LowerCase(FilesUtils.ExtractExtFileName(fileName));
			IDataResult<IOxPlugInLoaderSetup> rs = null;

			switch (ext)
			{
				case cst_SetupXML:

					// A .dll with the setup file's name is tried first; the .exe is used only when
					// no .dll exists.
					plugInFile = FilesUtils.ChangeExtention(file, cst_Dll);

					if (!FilesUtils.Exists(plugInFile))
					{
						plugInFile = FilesUtils.ChangeExtention(file, cst_Exe);
					}

					if (!FilesUtils.Exists(plugInFile))
					{
						// By this point plugInFile holds the .exe path, so the message lists the
						// .exe and then the .dll path.
						rs = ResultServiceHelper.GetDataResultError<IOxPlugInLoaderSetup>(new NotFoundLoadPlugInException(plugInFile + " or " + FilesUtils.ChangeExtention(file, cst_Dll)));
					}
					else
					{
						rs = LoadSetup(file, plugInFile);
					}
					break;

				case cst_Exe:
				case cst_Dll:
					
					plugInFile = file;

					// Builds a default setup whose application name and title are both the file
					// name without its directory.
					rs = ResultServiceHelper.NewDataResultOk(DefaultPlugInSetup(fileName, file));
					rs.Data.Title = fileName;
					break;

				default:

					// This case throws instead of returning an error result, unlike the
					// missing-file case above.
					throw (new LoadPlugInException("Invalid file : " + file));
			}

			return (rs); 
		}

		public static IDataResult<IOxPlugInLoaderSetup> LoadSetup(string setupFile, string plugInFile)
		{
			using (IDataResult<Stream> rs = OxFileUtils.GetStream(setupFile, FileMode.Open, FileAccess.Read))
			{
				if (rs.IsOk)
				{
					IOxPlugInLoaderSetup result = null;

					try
					{
						 result = (IOxPlugInLoaderSetup)SerializationUtils.LoadObjectXML(rs.Data, new Type[] { typeof(OxPlugInLoaderSetup) });
					}
					catch (Exception e)
					{
						return ResultServiceHelper.GetDataResultError<IOxPlugInLoaderSetup>("LoadSetup impossible", new LoadPlugInException(e.Message, e));
					}

					// These values override whatever the XML held. The root config comes from the
					// current domain, and the plug-in config is "<plugInFile>.config" when that
					// file exists, otherwise an empty string.
					result.ConfigurationFileRoot = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile;

					if (FilesUtils.Exists(plugInFile + ".config"))
					{
						result.ConfigurationFile = plugInFile + ".config";
					}
					else
					{
						result.ConfigurationFile = string.Empty;
					}

					return (ResultServiceHelper.NewDataResultOk(result));
				}

				// The setup file could not be opened, so an empty data result carrying the stream
				// result's status is returned.
				return (ResultServiceHelper.NewDataResultEmpty<IOxPlugInLoaderSetup>(rs));
			}
		}

		#endregion
	}

	#endregion
}
