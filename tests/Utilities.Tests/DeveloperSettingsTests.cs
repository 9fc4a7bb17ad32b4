using System;
using System.IO;
using System.Linq;
using SolraDex.AlyCE.DeveloperSettings;
using Xunit;

namespace Utilities.Tests
{
    /// <summary>
    /// 131: the tool configuration (ToolConfiguration.ini) and the developer options kept in the
    /// tools' .config files, all in the application's base directory.
    /// </summary>
    [Collection("BaseDirectoryFiles")]
    public class DeveloperSettingsTests : IDisposable
    {
        private static readonly string BaseDir = AppDomain.CurrentDomain.BaseDirectory;

        public void Dispose()
        {
            File.Delete(Path.Combine(BaseDir, DeveloperUtility.ToolConfigurationFileIni));
            foreach (var name in DeveloperUtility.AppConfigs.Keys)
            {
                File.Delete(Path.Combine(BaseDir, name));
            }
        }

        [Fact]
        public void ToolConfiguration_SavedEncrypted_IsLoadedBack()
        {
            var configuration = new ToolConfiguration { EnableCustomizationLevel = false, CustomizationLevel = 7 };

            Assert.True(DeveloperUtility.SaveToolConfiguration(configuration, true));

            var content = File.ReadAllText(Path.Combine(BaseDir, DeveloperUtility.ToolConfigurationFileIni));
            Assert.NotEqual('{', content[0]);
            var loaded = DeveloperUtility.LoadToolConfiguration();
            Assert.Equal(7, loaded.CustomizationLevel);
            // Saving always turns the customization level check on.
            Assert.True(loaded.EnableCustomizationLevel);
        }

        [Fact]
        public void ToolConfiguration_MissingOrBroken_GivesDefaultsOrError()
        {
            var defaults = DeveloperUtility.LoadToolConfiguration();
            Assert.Equal(1, defaults.CustomizationLevel);

            File.WriteAllText(Path.Combine(BaseDir, DeveloperUtility.ToolConfigurationFileIni), "not encrypted and not json");
            Assert.Throws<InvalidOperationException>(() => DeveloperUtility.LoadToolConfiguration());
        }

        private static void WriteConfig(string name, string catalog)
        {
            var gitNode = DeveloperUtility.AppConfigs[name]
                ? "<ns:teamFoundationSection xmlns:ns=\"urn:SolraDex.AlyCE.ProjectGenerator.ApplicationConfig\"><ns:applicationSettings><ns:applications><ns:application>" +
                  "<ns:teamProjectSetting projectName=\"Enterprise\" /></ns:application></ns:applications></ns:applicationSettings></ns:teamFoundationSection>"
                : "";
            File.WriteAllText(Path.Combine(BaseDir, name),
                "<configuration>" + gitNode + "<ConnectionInfoCollection><Connections>" +
                "<add connectionType=\"AlyCE\" server=\"127.0.0.1\" catalog=\"" + catalog + "\" /></Connections></ConnectionInfoCollection></configuration>");
        }

        [Fact]
        public void DeveloperOptions_SavedIntoEveryConfig_AreLoadedBack()
        {
            foreach (var name in DeveloperUtility.AppConfigs.Keys) WriteConfig(name, "DEV1");

            Assert.True(DeveloperUtility.SaveDeveloperOptions(new DeveloperOptions { WorkingEnvironment = "DEV2", GITRootFolder = "Other" }, out var saveError), saveError);

            var options = DeveloperUtility.LoadDeveloperOptions(out var error);
            Assert.Equal("", error);
            Assert.Equal("DEV2", options.WorkingEnvironment);
            Assert.Equal("Other", options.GITRootFolder);
            Assert.All(DeveloperUtility.AppConfigs.Keys, name => Assert.Contains("catalog=\"DEV2\"", File.ReadAllText(Path.Combine(BaseDir, name))));
        }

        [Fact]
        public void DeveloperOptions_MismatchAndMissingFiles_AreReported()
        {
            var names = DeveloperUtility.AppConfigs.Keys.ToList();
            foreach (var name in names) WriteConfig(name, "DEV1");
            WriteConfig(names.Last(), "DEV9");

            var options = DeveloperUtility.LoadDeveloperOptions(out var error);
            Assert.Contains("Value mismatching of environment 'DEV1' and 'DEV9'", error);
            Assert.Equal("DEV1", options.WorkingEnvironment);

            File.Delete(Path.Combine(BaseDir, names.First()));
            Assert.False(DeveloperUtility.SaveDeveloperOptions(new DeveloperOptions { WorkingEnvironment = "X", GITRootFolder = "Y" }, out error));
            Assert.Contains("Cannot find configuration file", error);
            Assert.Contains("catalog=\"DEV1\"", File.ReadAllText(Path.Combine(BaseDir, names[1])));
        }
    }
}
