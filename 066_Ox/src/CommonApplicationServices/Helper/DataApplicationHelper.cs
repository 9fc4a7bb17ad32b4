/*
 * Resolves the machine-wide and per-user data directories and the database file name. It also
 * writes or deletes the XML setup file holding language, install scope and database path, checks
 * the installed SQL Server Compact 3.5 runtime, and manages per-connector version values under a
 * Settings key in HKEY_LOCAL_MACHINE. The path methods create the data directory on demand, while
 * the two path properties only build the string. SetParametersSetup feeds WriteSetupConfig, which
 * picks the base directory from the entity's IsAllUsers flag. Most failures are rethrown as a
 * plain Exception carrying the original message.
 */
using System;
using Ox.CommonApplicationServices.Ressources;
using System.Data.SqlClient;
using Ox.Framework.Sys.Utils;
using System.IO;
using Microsoft.Win32;
using Ox.Framework.Data.SqlClient;
using Ox.Sys.JalsaLio.Data;
using System.Data;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Helpers;
using System.Data.Common;
using Ox.Sys.JalsaLio.Helpers.Domains;
using Ox.Sys.JalsaLio.Databases.SqlServer;
using Ox.Sys.JalsaLio.Collection.DTO;

namespace Ox.CommonApplicationServices.Helper
{
    public static class DataApplicationHelper
    {
        #region Member of 

        /// <summary>
        /// Software, the DataPlug name and Settings are joined with backslashes into the subkey
        /// path that the connector registry methods open.
        /// </summary>
        public const string cst_KeyRegistry_Software = "SOFTWARE";
        public const string cst_KeyRegistry_Valnetia = "VALNETIA";
        public const string cst_KeyRegistry_ValnetiaDataPlug = "Valnetia DataPlug";
        public const string cst_KeyRegistry_ValnetiaDataPlugSettings = "Settings";
        private const string cst_KeyRegistry_Value_IsAllUsers = "IsAllUsers";
        private const string cst_KeyRegistry_Value_PathDataBase = "PathDataBase";
        private const string cst_KeyRegistry_Value_Language = "Language";

        /// <summary>
        /// Relative directory appended to a base application-data directory; its trailing backslash
        /// lets file names be appended directly.
        /// </summary>
        public const string cst_DataPlugRootDirBdd = @"Valnetia\DATA\";
        public const string cst_DataPlugFileData = @"OxDataPlug.mdf";
        public const string cst_DataPlugFileDataLocalDb = @"OXDATAPLUGLOCALDB.MDF";

        /// <summary>
        /// Set only by GetFilePathDataPlugBdd when includFileName is true, and overwritten on each
        /// such call; it is null before the first one.
        /// </summary>
        private static string dataBasePath = null;

        #endregion
        #region Methode

        /// <summary>
        /// Builds the machine-wide data directory path without creating it, unlike
        /// GetPathDataPlugBddAllUser.
        /// </summary>
        public static string GetPathDataPlugDataAllUser
        {
            get
            {
                return AllUsersUtils.Dir_CommonApplicationData() + cst_DataPlugRootDirBdd;
            }
        }

        public static string GetPathDataPlugDataCurrentUser
        {
            get
            {
                return UserCourant.Dir_LocalApplicationData() + cst_DataPlugRootDirBdd;
            }
        }

        public static string GetPathDataPlugBddAllUser()
        {
            return GetFilePathDataPlugBdd(AllUsersUtils.Dir_CommonApplicationData() + cst_DataPlugRootDirBdd, false);
        }

        public static string GetPathDataPlugBddCurrentUser()
        {
            try
            {
                return GetFilePathDataPlugBdd(UserCourant.Dir_LocalApplicationData() + cst_DataPlugRootDirBdd, false);
            }
            catch (Exception ex)
            {
                // The new exception keeps the original message and the original's inner exception,
                // but not the original exception or its stack trace.
                throw new Exception(ex.Message, ex.InnerException);
            }
        }

        /// <summary>
        /// Creates pathDir when it is missing. It then returns pathDir itself, or pathDir plus a
        /// file name when includFileName is true. Example: if pathDir already holds
        /// OXDATAPLUGLOCALDB.MDF the result ends with that name; otherwise it ends with
        /// OxDataPlug.mdf, whether or not that file exists.
        /// </summary>
        private static string GetFilePathDataPlugBdd(string pathDir, bool includFileName)
        {
            if (!DirUtils.Exists(pathDir))
            {
                try
                {
                    DirUtils.CreateDirectory(pathDir);
                }
                catch
                {
                    // Any creation failure is replaced by a localized message naming the
                    // directory, and the underlying cause is not attached.
                    throw new Exception(STRUtils.Format(SR.DataHelper_UnableCreateDirectory, pathDir));
                }
            }
            if (includFileName)
            {
                if (FilesUtils.Exists(pathDir + DataApplicationHelper.cst_DataPlugFileDataLocalDb))
                {
                    DataApplicationHelper.dataBasePath = pathDir + DataApplicationHelper.cst_DataPlugFileDataLocalDb;
                }
                else
                {
                    DataApplicationHelper.dataBasePath = pathDir + DataApplicationHelper.cst_DataPlugFileData;
                }
                return DataApplicationHelper.dataBasePath;
            }
            return pathDir;
        }

        /// <summary>
        /// Null and false both select the current user's local application-data directory, and only
        /// true selects the common one. FileMode.Create replaces any existing file. A stream error
        /// becomes the inner exception of the thrown one.
        /// </summary>
        private static void WriteSetupConfig(ConfigEntity configEntity)
        {
            bool _isAllUsers = false;
            if (configEntity.IsAllUsers.HasValue && configEntity.IsAllUsers == true)
            {
                _isAllUsers = (bool)configEntity.IsAllUsers;
            }
            string _pathFile = _isAllUsers ? AllUsersUtils.Dir_CommonApplicationData() : UserCourant.Dir_LocalApplicationData();
            GetFileStream rst_FileStream = FilesUtils.NewFileStream(DirUtils.CompleteDirName(_pathFile) + @"Valnetia\OxDataPlugConfig", FileMode.Create, FileAccess.ReadWrite, false);
            if (!rst_FileStream.IsError)
            {
                SerializationUtils.SaveXMLToStream(typeof(ConfigEntity), configEntity, rst_FileStream);
                rst_FileStream.Dispose();
            }
            else
            {
                throw new Exception(rst_FileStream.Error.Message, rst_FileStream.Error);

            }
        }

        /// <summary>
        /// Removes the setup file from both scopes, since either may have been written; a missing
        /// file is skipped, and a failure keeps only its message.
        /// </summary>
        public static void DeleteParametersSetup()
        {
            try
            {
                string _pathFileAllUsers = AllUsersUtils.Dir_CommonApplicationData() + @"Valnetia\OxDataPlugConfig";
                string _pathFilecurrentUser = UserCourant.Dir_LocalApplicationData() + @"Valnetia\OxDataPlugConfig";
                if (FilesUtils.Exists(_pathFileAllUsers))
                {
                    File.Delete(_pathFileAllUsers);
                }
                if (FilesUtils.Exists(_pathFilecurrentUser))
                {
                    File.Delete(_pathFilecurrentUser);
                }
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message);
            }
        }

        public static void SetParametersSetup(string isoLang, bool isAllUsers, string databasePath)
        {
            try
            {
                using (var configEntity = new ConfigEntity())
                {
                    configEntity.DatabasePath = databasePath;
                    configEntity.IsAllUsers = isAllUsers;
                    configEntity.Language = isoLang;
                    WriteSetupConfig(configEntity);
                }
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex.InnerException);
            }
        }

        /// <summary>
        /// Returns a warning with the localized install message when the service pack level is
        /// below 2, for example "1", or when the runtime version string is not exactly 3.5.8080.0.
        /// A missing key, missing values, or a value that fails to parse all give an Ok result with
        /// no messages, because the exception is swallowed.
        /// </summary>
        public static IDataResult<string> SqlCESP2IsInstalled()
        {
            using (var registryKey = Registry.LocalMachine.OpenSubKey(@"SOFTWARE\Microsoft\Microsoft SQL Server Compact Edition\v3.5\ENU"))
            {
                if (registryKey != null)
                {
                    try
                    {
                        object value = registryKey.GetValue("DesktopRuntimeServicePackLevel");
                        object runtimeVersion = registryKey.GetValue("DesktopRuntimeVersion");
                        if (((value != null) && (Convert.ToUInt16(value.ToString()) < 2)) || ((runtimeVersion != null) && (runtimeVersion.ToString() != "3.5.8080.0")))
                        {
                            return ResultServiceHelper.NewDataResultEmptyWarning<string>(new String[] { SR.SQLCERequired + "\r\n" + SR.SQLCEUrl });
                        }
                    }
                    catch { }
                }
            }
            return ResultServiceHelper.NewDataResultEmptyOk<string>(new String[] { });
        }

        /// <summary>
        /// Stores the version under HKLM\SOFTWARE\Valnetia DataPlug\Settings as
        /// VERSION_&lt;NAME&gt;, with the name upper-cased. Writing needs HKLM write access.
        /// </summary>
        public static void WriteConnectorByOpenScriptRegistry(string l_productVersion, string l_connectorByOpenScriptName)
        {
            try
            {
                // OpenSubKey returns null when the Settings key is absent; the exception that
                // SetValue then raises is caught below and reported as the same not-installed
                // message.
                using (RegistryKey registryKey = Registry.LocalMachine.OpenSubKey(DataApplicationHelper.cst_KeyRegistry_Software + "\\" + DataApplicationHelper.cst_KeyRegistry_ValnetiaDataPlug + "\\" + DataApplicationHelper.cst_KeyRegistry_ValnetiaDataPlugSettings, true))
                {
                    if (l_connectorByOpenScriptName != null)
                    {
                        registryKey.SetValue(String.Format("VERSION_{0}", l_connectorByOpenScriptName.ToUpper()), l_productVersion);
                    }
                    else
                    {
                        throw new Exception(SR.DataPlugMustBeInstalled);
                    }
                }
            }
            catch
            {
                throw new Exception(SR.DataPlugMustBeInstalled);
            }
        }

        /// <summary>
        /// Deletes the VERSION_ value for the upper-cased name only when both the key and the value
        /// exist, and otherwise does nothing.
        /// </summary>
        public static void DeleteConnectorByOpenScriptRegistry(string l_productVersion, string l_connectorByOpenScriptName)
        {
            try
            {
                using (RegistryKey registryKey = Registry.LocalMachine.OpenSubKey(DataApplicationHelper.cst_KeyRegistry_Software + "\\" + DataApplicationHelper.cst_KeyRegistry_ValnetiaDataPlug + "\\" + DataApplicationHelper.cst_KeyRegistry_ValnetiaDataPlugSettings, true))
                {
                    if (registryKey != null)
                    {
                        string _key = String.Format("VERSION_{0}", l_connectorByOpenScriptName.ToUpper());
                        if (registryKey.GetValue(_key) != null)
                        {
                            registryKey.DeleteValue(_key);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message);
            }
        }

        /// <summary>
        /// Returns the stored version string for the upper-cased name, or String.Empty when the key
        /// or the value is absent; a null name throws and keeps only its message.
        /// </summary>
        public static string ReadConnectorByOpenScriptRegistry(string l_connectorByOpenScriptName)
        {
            object value = new object();
            try
            {
                using (RegistryKey registryKey = Registry.LocalMachine.OpenSubKey(DataApplicationHelper.cst_KeyRegistry_Software + "\\" + DataApplicationHelper.cst_KeyRegistry_ValnetiaDataPlug + "\\" + DataApplicationHelper.cst_KeyRegistry_ValnetiaDataPlugSettings))
                {
                    if (registryKey != null)
                    {
                        value = registryKey.GetValue(String.Format("VERSION_{0}", l_connectorByOpenScriptName.ToUpper()));
                        if (value != null)
                        {
                            return value.ToString();
                        }
                    }
                }

                return String.Empty;
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message);
            }
        }

        #endregion
    }
}
