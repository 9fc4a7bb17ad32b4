using System;
using System.ComponentModel.DataAnnotations;
using System.IO;
using System.Linq;
using NLog;
using NLog.Targets;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Cache;
using Xunit;

namespace Kernel.Tests
{
    /// <summary>
    /// The core helpers other parts call: encryption, messages, logging and settings.
    /// </summary>
    public class HelperTests
    {
        [Fact]
        public void CryptonEncDec_EncryptsAndDecryptsTextBytesAndFiles()
        {
            var cipher = CryptonEncDec.Encrypt("Password1! àè");
            Assert.NotEqual("Password1! àè", cipher);
            Assert.Equal(cipher, CryptonEncDec.Encrypt("Password1! àè"));
            Assert.Equal("Password1! àè", CryptonEncDec.Decrypt(cipher));

            var bytes = new byte[] { 1, 2, 3, 250, 0, 7 };
            Assert.Equal(bytes, CryptonEncDec.Decrypt(CryptonEncDec.Encrypt(bytes)));

            var dir = Path.Combine(Path.GetTempPath(), "kernel-tests-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            try
            {
                var plain = Path.Combine(dir, "plain.txt");
                File.WriteAllText(plain, new string('x', 10000) + "fine");
                CryptonEncDec.Encrypt(plain, Path.Combine(dir, "cipher.bin"));
                CryptonEncDec.Decrypt(Path.Combine(dir, "cipher.bin"), Path.Combine(dir, "back.txt"));
                Assert.NotEqual(File.ReadAllBytes(plain), File.ReadAllBytes(Path.Combine(dir, "cipher.bin")));
                Assert.Equal(File.ReadAllText(plain), File.ReadAllText(Path.Combine(dir, "back.txt")));
            }
            finally
            {
                Directory.Delete(dir, true);
            }
        }

        [Fact]
        public void MessageContainer_CountsErrorsAndWarningsNotBypassed()
        {
            var bag = new MessageContainer();
            bag.AddWarningToByPass(new Warning(71001L));
            bag.AddMessage(new Warning(71001L));
            bag.AddMessage(new Warning(71002L));
            bag.AddMessage(new Error(new ValidationResult("Codice obbligatorio")));
            bag.AddMessage(new Information(new ValidationResult("Salvato")));

            Assert.Equal(1, bag.ErrorsCount);
            Assert.Equal(1, bag.WarningTreatAsErrorCount);
            Assert.Equal(2, bag.ErrorAndWarningTreatAsErrorCount);
            Assert.True(bag.IsWarningToBypass(71001L));
            Assert.False(bag.IsWarningToBypass(71002L));

            var list = new MessageList { new Warning(new ValidationResult("w")) { TreatAsError = false }, new Error(new ValidationResult("e")), new Message(new ValidationResult("m")) };
            Assert.Equal(1, list.ErrorsOrWarningsTreatedAsErrorCount());
            Assert.Equal(new[] { "w", "e", "m" }, list.GetStandardDisplayMessageDescriptions());
        }

        [Fact]
        public void MessageComposer_SameVocabularyItem_OtherCodes_GetTheirOwnTexts()
        {
            IMessageComposerWithoutCache composer = new ThesaurusComposer();

            Assert.Equal("testo 1", composer.GetDescriptionsFromCodes(new long?[] { 1 }, 9042)[1]);
            var second = composer.GetDescriptionsFromCodes(new long?[] { 2, 3 }, 9042);

            Assert.Equal(new[] { "testo 2", "testo 3" }, new[] { second[2], second[3] });
        }

        /// <summary>A thesaurus that has a text for every code asked.</summary>
        private sealed class ThesaurusComposer : BaseMessageComposer
        {
            protected override System.Collections.Generic.IList<SolraDex.AlyCE.Shared.Messages.ThesaurusItem> FindMessages(System.Collections.Generic.IEnumerable<long?> keys, System.Globalization.CultureInfo ci)
            {
                return keys.Select(k => new SolraDex.AlyCE.Shared.Messages.ThesaurusItem { Key = k.Value, Value = "testo " + k }).ToList();
            }

            protected override long FindCode(string description, System.Globalization.CultureInfo ci) { return 0; }

            public override System.Collections.Generic.IEnumerable<long> GetCodesFromIdVoceTS(long idVoceTS) { return new long[0]; }
        }

        [Fact]
        public void FrameworkLoggers_WriteThroughNLog()
        {
            var target = new MemoryTarget { Layout = "${logger}|${level}|${message}" };
            NLog.Config.SimpleConfigurator.ConfigureForTargetLogging(target, LogLevel.Debug);
            try
            {
                FrameworkServices.FwLogger.Warn("licence {0} missing", 5070);
                FrameworkServices.Logger.Error("plain {0} text", null);
                FrameworkServices.FwLogger.Trace("not written");

                Assert.Contains("SolraDex.AlyCE|Warn|licence 5070 missing", target.Logs);
                Assert.Contains("SolraDex.Alyante|Error|plain {0} text", target.Logs);
                Assert.DoesNotContain(target.Logs, l => l.Contains("not written"));
                Assert.False(FrameworkServices.FwLogger.IsTraceEnabled());
            }
            finally
            {
                LogManager.Configuration = null;
            }
        }

        [Fact]
        public void Settings_ReadFromTheConfigFileWithDefaults()
        {
            var connection = ConnectionInfoSettings.Connections["AlyanteTest"];
            Assert.Equal("ALYANTE", connection.Catalog);
            Assert.Null(ConnectionInfoSettings.Connections["missing"]);

            Assert.Equal("45", CacheManager.GetCacheConfigurationByTarget("TestCache").SlidingExpiration);
            var descriptor = BaseCacheConfigurationParameterInfo.GetCacheConfigurationParameterInfoByTarget(CacheConfigurationTargets.Descriptor);
            Assert.Equal("30", descriptor.SlidingExpiration);
            Assert.Equal("00:00:10", descriptor.PollingInterval);
            var entity = BaseCacheConfigurationParameterInfo.GetCacheConfigurationParameterInfoByTarget(CacheConfigurationTargets.Entity);
            Assert.Equal("1200", entity.SlidingExpiration);
            Assert.Equal("00:02:00", entity.PollingInterval);

            var cache = CacheFactory.Create<string>("kernel-test", CacheConfigurationTargets.Client);
            cache.Set("a", "uno");
            string value;
            Assert.True(cache.TryGet("a", out value));
            Assert.Equal("uno", value);
        }
    }
}
