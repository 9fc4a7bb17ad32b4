/*
 * Reads setup values from an INI file through the Windows profile-string API. ReadConfiguration
 * builds the file path from a root folder and a file name, confirms the file exists, and opens an
 * IniHandler over it. It reads three directory entries from the Directory section, and the version
 * and upgrade indicator from the Setup section, into a GEConfiguration. The public constructor
 * fixes the folder and file name, while the protected one lets a subclass supply both.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using SolraDex.AlyCE.Shared;
using SolraDex.Alyante.FW_TabelleModulo;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo
{
    public class GEConfigurationService
        : SolraDex.Alyante.FW_TabelleModulo.IGEConfigurationService, SolraDex.AlyCE.Biz.IServiceActivation
    {
        /// <summary>
        /// Section and key names as they appear in the INI file. ReadConfiguration passes the key
        /// first and the section second, matching IniHandler.Read's parameter order.
        /// </summary>
        private readonly string DirectorySection = "Directory";
        private readonly string SetupSection = "Setup";

        private readonly string DirectoryDestinationKey = "DirectoryDestination";

        private readonly string DirectorySourceKey = "DirectorySource";

        private readonly string DirectoryCrystalKey = "DirectoryCrystal";

        private readonly string UpgradeIndicatorKey = "IndicatoreUpgrade";

        private readonly string AppVersionKey = "VersioneApp";


        private string RootPath { get; set; }

        private string IniFileName { get; set; }

        public GEConfigurationService()
        {
            // The folder is PathHelper.RootDir, one level up, then into EXE. The relative segment
            // stays in the string and is not normalized here.
            RootPath = Path.Combine(PathHelper.RootDir, @"..\EXE\");
            IniFileName = @"landatia.ini";
        }

        /// <summary>
        /// Both values are required: a null or empty root path or file name throws
        /// ArgumentNullException before anything is stored.
        /// </summary>
        protected GEConfigurationService(string rootPath, string iniFileName)
        {
            if (string.IsNullOrEmpty(rootPath))
            {
                throw new ArgumentNullException("rootPath");
            }

            if (string.IsNullOrEmpty(iniFileName))
            {
                throw new ArgumentNullException("iniFileName");
            }

            this.RootPath = rootPath;
            this.IniFileName = iniFileName;
        }

        public GEConfiguration ReadConfiguration()
        {
            string file = Path.Combine(this.RootPath, this.IniFileName);

            // A missing file throws FileNotFoundException with the full path in its message, so no
            // partly filled configuration is ever returned.
            if (!File.Exists(file))
            {
                string msg = string.Format("GEConfiguration NULL - File {0} not found", file);

                throw new FileNotFoundException(msg);
            }
            
            var inifile = new IniHandler(file);

            var geConfigInfo = new GEConfiguration
            {
                DirectoryDestination = inifile.Read(this.DirectoryDestinationKey, this.DirectorySection),
                DirectorySource = inifile.Read(this.DirectorySourceKey, this.DirectorySection),
                DirectoryCrystal = inifile.Read(this.DirectoryCrystalKey, this.DirectorySection),
                AppVersion = inifile.Read(this.AppVersionKey, this.SetupSection),
            };

            // A missing or non-numeric value leaves the indicator at 0, because TryParse sets its
            // out value to 0 on failure. For example, "3" gives 3, while "" or "x" give 0.
            int intTMP = 0;
            Int32.TryParse(inifile.Read(this.UpgradeIndicatorKey, this.SetupSection), out intTMP);
            geConfigInfo.UpgradeIndicator = intTMP;
            return geConfigInfo;
        }

        internal class IniHandler
        {
            /// <summary>
            /// Win32 private profile functions from kernel32, declared with Unicode strings.
            /// </summary>
            [DllImport("kernel32", CharSet = CharSet.Unicode)]
            private static extern long WritePrivateProfileString(string section,
                                                                 string key,
                                                                 string value,
                                                                 string filePath);

            [DllImport("kernel32", CharSet = CharSet.Unicode)]
            private static extern int GetPrivateProfileString(string section,
                                                              string Key,
                                                              string @default,
                                                              StringBuilder retVal,
                                                              int size,
                                                              string filePath);

            private readonly FileInfo _file;

            public IniHandler(string iniPath)
            {
                if (string.IsNullOrEmpty(iniPath))
                {
                    throw new ArgumentNullException("iniPath");
                }

                // Existence is checked again here, so creating a handler for a missing file throws
                // InvalidOperationException even when the caller did not check first.
                this._file = new FileInfo(iniPath);

                if (!this._file.Exists)
                {
                    string msg = string.Format("File '{0}' not found!",
                                               this._file.FullName);

                    throw new InvalidOperationException(msg);
                }
            }

            /// <summary>
            /// Reads into a 255-character buffer, so longer values come back truncated. The default
            /// is an empty string, so a missing key or section returns "" rather than null. A null
            /// section falls back to the file's own name, for example "landatia.ini".
            /// </summary>
            public string Read(string key, string section = null)
            {
                var retVal = new StringBuilder(255);
                GetPrivateProfileString(section ?? this._file.Name, key, "",
                                        retVal, 255, this._file.FullName);

                return retVal.ToString();
            }

            public void Write(string key, string value, string section = null)
            {
                WritePrivateProfileString(section ?? this._file.Name, key, value,
                                          this._file.FullName);
            }

            /// <summary>
            /// Under the Win32 profile API, writing a null value removes the key; DeleteSection
            /// likewise writes a null key to remove the whole section.
            /// </summary>
            public void DeleteKey(string key, string section = null)
            {
                this.Write(key, null, section ?? this._file.Name);
            }

            public void DeleteSection(string section = null)
            {
                this.Write(null, null, section ?? this._file.Name);
            }

            /// <summary>
            /// A key that exists with an empty value also reports false, because existence is
            /// judged only by the length of what Read returns.
            /// </summary>
            public bool KeyExists(string key, string section = null)
            {
                return this.Read(key, section).Length > 0;
            }
        }
    }
}
