/*
 * Reads and writes two kinds of developer settings kept next to the running executable. The tool's
 * own settings live in a JSON file, which may be stored encrypted, and LoadToolConfiguration and
 * SaveToolConfiguration convert it to and from ToolConfiguration. The shared settings are a
 * database catalog name and a repository folder name, spread over the XML config files listed in
 * AppConfigs and two PowerShell scripts. LoadDeveloperOptions reads them and reports disagreements
 * in an error string, while SaveDeveloperOptions writes one value into all of them. Both first
 * call CheckFilesExisting and stop if any config file is missing.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Xml;
using Newtonsoft.Json;
using SolraDex.AlyCE.Shared;
using System.Text.RegularExpressions;

namespace SolraDex.AlyCE.DeveloperSettings
{
    public static class DeveloperUtility
    {
        /// <summary>
        /// File name only; GetToolConfigPath joins it to the application base directory.
        /// </summary>
        public const string ToolConfigurationFileIni = "ToolConfiguration.ini";

        // xml nodes path in config files
        private const string ConnectionNodeXmlPath = "/configuration/ConnectionInfoCollection/Connections/add[@connectionType='AlyCE']";
        /// <summary>
        /// The {0} placeholder is filled with the namespace prefix, but the last step is written as
        /// ns: directly, so the namespace must be registered under the prefix ns.
        /// </summary>
        private const string GitRootNodeXmlPath = "/configuration/{0}:teamFoundationSection/{0}:applicationSettings/{0}:applications/{0}:application/ns:teamProjectSetting";

        /// <summary>
        /// These are relative paths with {0} replaced by the repository folder name, so folder Repo
        /// gives ..\..\..\Repo\Main\Environment\Database\ScriptDB\ExecuteScripts.ps1. File.Exists
        /// and File.ReadAllText resolve them against the process's current directory, not the base
        /// directory.
        /// </summary>
        private const string DbPowershellScriptSQL = @"..\..\..\{0}\Main\Environment\Database\ScriptDB\ExecuteScripts.ps1";
        private const string XmlPowershellScriptSQL = @"..\..\..\{0}\Main\Environment\Database\ScriptXML\ExecuteScripts.ps1";
        /// <summary>
        /// Captures the quoted value after DatabaseName=, made of letters, digits and hyphens; for
        /// DatabaseName="Dev-01" group 1 is Dev-01.
        /// </summary>
        private const string WorkingEnvRegex = @"DatabaseName=""([A-Za-z0-9\-]+)\""";

        /// <summary>
        /// Config file names relative to the base directory. Every file is expected to hold the
        /// connection node with the catalog. The true flag marks the one file that also holds the
        /// repository folder in its namespaced teamProjectSetting node.
        /// </summary>
        public static readonly IDictionary<string, bool> AppConfigs = new Dictionary<string, bool>
        {
            {"App.config", false},
            {"SolnoVio.exe.config", false},
            {"SolraDex.AlyCE.DescriptorsConfigurator.exe.config", false },
            {"SolraDex.AlyCE.DeveloperTools.exe.config", false },
            {"SolraDex.AlyCE.ProjectGenerator.App.exe.config", true},  // config of current project hosing the connection info
            {"SolraDex.AlyCE.QueryDescriptorChecker.exe.config", false }
        };

        #region configuration of current tool SolraDex.AlyCE.DeveloperTools

        /// <summary>
        /// Loads the tool configuration.
        /// </summary>
        /// <returns></returns>
        public static ToolConfiguration LoadToolConfiguration()
        {
            // A missing file yields the default values (customization check enabled, level 1)
            // rather than an error.
            ToolConfiguration option = new ToolConfiguration();
            string path = GetToolConfigPath();
            if (!File.Exists(path))
                return option;

            try
            {
                string content = null;
                using (StreamReader stream = new StreamReader(path))
                {
                    content = stream.ReadToEnd();
                }
                // The first character decides the format: a leading brace is read as plain JSON,
                // and anything else is decrypted first. An empty file makes content[0] throw,
                // which surfaces as the InvalidOperationException below.
                if (content[0] != '{')//if content is json, it is not encryped
                {
                    content = CryptonEncDec.Decrypt(content);
                }
                option = JsonConvert.DeserializeObject<ToolConfiguration>(content);
            }
            catch (Exception ex)
            {
                // Any failure from reading, decrypting or deserializing is rethrown with the
                // original exception as the inner exception.
                throw new InvalidOperationException("LoadConfigurationOptions error", ex);
            }
            return option;
        }

        /// <summary>
        /// Saves the tool configuration.
        /// </summary>
        /// <param name="configuration">The configuration.</param>
        /// <param name="encrypt">if set to <c>true</c> [encrypt].</param>
        /// <returns></returns>
        /// <exception cref="System.ArgumentNullException">configuration</exception>
        /// <exception cref="System.InvalidOperationException">SaveConfigurationOptions error</exception>
        public static bool SaveToolConfiguration(ToolConfiguration configuration, bool encrypt = false)
        {
            if (configuration == null)
                throw new ArgumentNullException("configuration");
            
            // The flag is forced on, on the caller's object as well, so a saved file always reads
            // back with the check enabled.
            configuration.EnableCustomizationLevel = true;
            try
            {
                string content = JsonConvert.SerializeObject(configuration, Newtonsoft.Json.Formatting.None);
                // Unencrypted output starts with a brace, which LoadToolConfiguration relies on to
                // tell the two formats apart.
                if (encrypt)
                    content = CryptonEncDec.Encrypt(content);

                string path = GetToolConfigPath();

                // StreamWriter replaces any existing file content.
                using (StreamWriter stream = new StreamWriter(path))
                {
                    stream.Write(content);
                }
                return true;
            }
            catch (Exception ex)
            {
                throw new InvalidOperationException("SaveConfigurationOptions error", ex);
            }
        }
        #endregion

        #region configuration of other tools
        public static DeveloperOptions LoadDeveloperOptions(out string error)
        {
            string environment = null; // value in connectionString
            string rootFolder = null; // gitRootFolder in App.config
            DeveloperOptions option = new DeveloperOptions();
            error = string.Empty;
            // If any listed config file is missing, nothing is read and the returned options keep
            // their null values.
            CheckFilesExisting(out error);
            if (!string.IsNullOrEmpty(error))
                return option;

            foreach (var item in AppConfigs)
            {
                string config = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, item.Key);
                XmlDocument document = new XmlDocument();
                // With no resolver, external DTDs or entities referenced by the file are not
                // fetched.
                document.XmlResolver = null;
                document.Load(config);
                if (item.Value)
                {
                    XmlNamespaceManager nsmgr = new XmlNamespaceManager(document.NameTable);
                    string nsPrefix = "ns";
                    nsmgr.AddNamespace(nsPrefix, @"urn:SolraDex.AlyCE.ProjectGenerator.ApplicationConfig");
                    string path = string.Format(GitRootNodeXmlPath, nsPrefix);
                    XmlNode node = document.SelectSingleNode(path, nsmgr);
                    // A missing folder node skips the rest of this file, so this file's catalog is
                    // not compared either.
                    if (node == null)
                    {
                        error += string.Format("Cannot find node {0} of file {1}\n", path, config);
                        continue;
                    }
                    rootFolder = node.Attributes["projectName"].Value;
                }

                XmlNode connectionNode = document.DocumentElement.SelectSingleNode(ConnectionNodeXmlPath);
                if (connectionNode == null)
                {
                    error += string.Format("Cannot find node {0} in file {1}\n", ConnectionNodeXmlPath, config);
                    continue;
                }
                string current = connectionNode.Attributes["catalog"].Value;
                // The first non-empty catalog read becomes the reference value. Each later file is
                // compared with it, and every mismatch adds one line to error without stopping the
                // loop.
                if (string.IsNullOrEmpty(environment))
                {
                    environment = current;
                    continue;
                }
                if (!string.Equals(environment, current))
                {
                    error += string.Format("Value mismatching of environment '{0}' and '{1}' in {2}\n", environment, current, item.Key);
                    continue;
                }
            }
            option.WorkingEnvironment = environment;
            option.GITRootFolder = rootFolder;

            string error1;
            string error2;
            // The scripts are compared only if a catalog and a repository folder were found above,
            // for example not when the folder node is missing.
            if (string.IsNullOrEmpty(environment) || string.IsNullOrEmpty(rootFolder))
                return option;
            // Each script check yields an empty string when nothing is wrong, so the appends add
            // text only for real problems; a script file that does not exist is not reported.
            HandlekWorkingEnvInSQLPowershellScripts(DbPowershellScriptSQL, environment, rootFolder, out error1);
            error += error1;
            HandlekWorkingEnvInSQLPowershellScripts(XmlPowershellScriptSQL, environment, rootFolder, out error2);
            error += error2;

            return option;
        }

        /// <summary>
        /// Finds the first DatabaseName value in one script. With save false it only reports a
        /// mismatch against workingEnvironment; with save true it rewrites the script to use
        /// workingEnvironment. Empty arguments throw, a missing script returns with no error, and a
        /// script without a match reports one.
        /// </summary>
        private static void HandlekWorkingEnvInSQLPowershellScripts(string powershellScript, string workingEnvironment, string gitRootFolder, out string error, bool save = false)
        {
            if (string.IsNullOrEmpty(powershellScript))
                throw new ArgumentNullException("powershellScript");

            if (string.IsNullOrEmpty(workingEnvironment))
                throw new ArgumentNullException("workingEnvironment");

            if (string.IsNullOrEmpty(gitRootFolder))
                throw new ArgumentNullException("gitRootFolder");

            error = string.Empty;
            string fileName = null;
            fileName = string.Format(powershellScript, gitRootFolder);
            if (!File.Exists(fileName))
            {
                return;
            }

            string content = File.ReadAllText(fileName);
            Match match = Regex.Match(content, WorkingEnvRegex, RegexOptions.IgnoreCase);
            if (!match.Success)
            {
                error = string.Format("Match failed in script {0}\n", fileName);
                return;
            }

            string environment = match.Groups[1].Value;
            if (!save)
            {
                if (!string.Equals(environment, workingEnvironment))
                    error = string.Format("Value mismatching of environment '{0}' and '{1}' in {2}\n", environment, workingEnvironment, fileName);
            }
            else
            {
                string target = string.Format(@"DatabaseName=""{0}""", environment);
                string value = string.Format(@"DatabaseName=""{0}""", workingEnvironment);
                // Replace changes every occurrence of the exact text. For example, with working
                // environment Test, every DatabaseName="Dev-01" in the script becomes
                // DatabaseName="Test".
                string modifiedContent = content.Replace(target, value);
                try
                {
                    File.WriteAllText(fileName, modifiedContent);
                }
                catch (Exception ex)
                {
                    // Write failures are reported through error instead of being thrown.
                    error = string.Format("Error writing file {0}: {1}", fileName, ex);
                }
             }
        }

        /// <summary>
        /// Writes option into every listed config file and both scripts, returning true only when
        /// no step reported an error. Missing config files stop it before anything is written.
        /// </summary>
        public static bool SaveDeveloperOptions(DeveloperOptions option, out string error)
        {
            if (option == null)
                throw new ArgumentNullException("option");

            error = string.Empty;
            CheckFilesExisting(out error);
            if (!string.IsNullOrEmpty(error))
                return false;

            foreach (var item in AppConfigs)
            {
                string config = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, item.Key);
                XmlDocument document = new XmlDocument();
                document.XmlResolver = null;
                document.Load(config);
                if (item.Value)
                {
                    XmlNamespaceManager nsmgr = new XmlNamespaceManager(document.NameTable);
                    string nsPrefix = "ns";
                    nsmgr.AddNamespace(nsPrefix, @"urn:SolraDex.AlyCE.ProjectGenerator.ApplicationConfig");
                    string path = string.Format(GitRootNodeXmlPath, nsPrefix);
                    XmlNode node = document.SelectSingleNode(path, nsmgr);
                    if (node == null)
                    {
                        error += string.Format("Cannot find node {0} of file {1}\n", path, config);
                        continue;
                    }
                    node.Attributes["projectName"].Value = option.GITRootFolder;
                }

                XmlNode connectionNode = document.DocumentElement.SelectSingleNode(ConnectionNodeXmlPath);
                if (connectionNode == null)
                {
                    error += string.Format("Cannot find node {0} in file {1}\n", ConnectionNodeXmlPath, config);
                    continue;
                }
                connectionNode.Attributes["catalog"].Value = option.WorkingEnvironment;
                // A file is saved only when both of its nodes were found; the continue statements
                // above leave it unchanged on disk.
                document.Save(config);
            }

            string error1;
            string error2;
            // There is no emptiness check here as there is in LoadDeveloperOptions. An empty
            // WorkingEnvironment or GITRootFolder makes this call throw ArgumentNullException
            // after the config files have already been saved.
            HandlekWorkingEnvInSQLPowershellScripts(DbPowershellScriptSQL, option.WorkingEnvironment, option.GITRootFolder, out error1, true);
            error += error1;
            HandlekWorkingEnvInSQLPowershellScripts(XmlPowershellScriptSQL, option.WorkingEnvironment, option.GITRootFolder, out error2, true);
            error += error2;

            return string.IsNullOrEmpty(error);
        }
        #endregion

        #region helpers
        /// <summary>
        /// Collects one line per missing config file. An empty result means every file exists, so
        /// the callers' document.Load calls will find them.
        /// </summary>
        private static void CheckFilesExisting(out string error)
        {
            error = string.Empty;
            foreach (var item in AppConfigs)
            {
                string config = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, item.Key);
                if (!File.Exists(config))
                {
                    error += string.Format("Cannot find configuration file {0}\n", config);
                    continue;
                }
            }
        }

        private static string GetToolConfigPath()
        {
            return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ToolConfigurationFileIni);
        }
        #endregion
    }
}
