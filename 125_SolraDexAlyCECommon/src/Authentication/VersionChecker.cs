/*
 * Reads the database version from the FW95_SETTINGS table and rejects it when the default version
 * verifier does not accept it. CheckVersion calls GetDbVersionInfo, which takes the current server
 * session, opens a wrapped connection and reads the Versione and VersBuild rows into a
 * VersionInfo. Reading stops with an exception if the database reports an upgrade in progress.
 * Malformed setting values raise ArgumentException, and a version that is not accepted is logged
 * and raises InvalidVersionException.
 */
using System;
using System.Data;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.Shared.Diagnostics;


namespace SolraDex.AlyCE.Common.Authentication {
    /// <summary>
    /// Metodi di utilità per il controllo della corretta versione corrente del Database
    /// </summary>
    public static class VersionChecker {
        /// <summary>
        /// Setting codes matched case-insensitively against FW95_CODICE: VersBuild holds the build
        /// number, Versione the dotted Major.Minor.Patch string.
        /// </summary>
        private const string VersBuild = "VersBuild";
        private const string Versione = "Versione";

        private static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;

        /// <summary>
        /// Recupera la Versione e il Build corrente dal database e verifica la sua validità rispetto a quella attesa.
        /// </summary>
        /// <exception cref="Exception">Se la versione non è valida viene sollevata un'eccezione</exception>
        public static void CheckVersion() {
            var defaultVersionVerifier = new DefaultVersionVerifier();
            // This call can already throw, before any validation, if an upgrade is running or a
            // setting value is malformed.
            var dbVersionInfo = GetDbVersionInfo();
            if (!defaultVersionVerifier.IsValidVersion(dbVersionInfo)) {
                // The text comes from VersionInfo.ToString, for example "version 'Major: 1, Minor:
                // 2, Patch: 3, Build: 4' not valid".
                var message = String.Format("version '{0}' not valid", dbVersionInfo);
                Logger.Error("VersionChecker.CheckVersion: {0}", message);

                throw new InvalidVersionException(message);
            }
            Logger.Debug("VersionChecker.CheckVersion: version verified successfully");
        }


        private static IVersionInfo GetDbVersionInfo() {
            var session = ServerSession.Current;
            // Each field stays zero when its setting row is missing, so a database without either
            // row yields 0.0.0.0.
            var versionInfo = new VersionInfo();

            // The wrapper is disposed at the end of the using block, as IConnectionProvider asks,
            // instead of opening the connection directly.
            using (var connectionWrapper = session.ConnectionProvider.Wrap()) {
                using (var dbCmd = connectionWrapper.Connection.CreateCommand()) {
                    // Each row carries the upgrade flag in column 0 next to one setting code and
                    // its value; the IN list holds only the two constants.
                    var procVersionString = $@"
SELECT
  dbo.FNFW_INUPGRADE()
 ,FW95_CODICE
 ,FW95_VALORE
FROM FW95_SETTINGS
WHERE FW95_CODICE IN ('{VersBuild}','{Versione}')";
                    dbCmd.CommandText = procVersionString;

                    using (var reader = dbCmd.ExecuteReader()) {
                        while (reader.Read()) {
                            // The flag is checked on every row, so an upgrade stops reading at the
                            // first row; a NULL flag counts as no upgrade.
                            if (!reader.IsDBNull(0) && reader.GetBoolean(0)) {
                                Logger.Fatal("Upgrade operation detected!");
                                throw new InvalidOperationException("Upgrade operation detected!");
                            }

                            // Both columns are read with GetString, so a NULL code or value throws
                            // here.
                            var prop = reader.GetString(1);
                            var valore = reader.GetString(2);

                            if (String.Equals(Versione, prop, StringComparison.OrdinalIgnoreCase)) {
                                var rawVersioneParts = valore.Split(new[]{'.'}, StringSplitOptions.RemoveEmptyEntries);
                                // sequenza dei membri di versione: Major.Minor.Patch
                                if (rawVersioneParts.Length != 3) {
                                    var message = String.Format("Invalid 'Versione' value '{0}'", valore);
                                    Logger.Error(message);
                                    throw new ArgumentException(message);
                                }
                                var versioneParts = new long[rawVersioneParts.Length];
                                for (int i = 0; i < rawVersioneParts.Length; ++i) {
                                    var rawVersionPart = rawVersioneParts[i];

                                    long longVal;
                                    // A part that is not a long, such as "x" in "5.x.3", throws.
                                    if (!long.TryParse(rawVersionPart, out longVal)) {
                                        var message = String.Format("Invalid long value '{0}'", rawVersionPart);
                                        Logger.Error(message);
                                        throw new ArgumentException(message);
                                    }

                                    versioneParts[i] = longVal;
                                }

                                versionInfo.Major = versioneParts[0];
                                versionInfo.Minor = versioneParts[1];
                                versionInfo.Patch = versioneParts[2];
                            }
                            else if (String.Equals(VersBuild, prop, StringComparison.OrdinalIgnoreCase)) {
                                long build;
                                // For example "1024" sets Build to 1024; a non-numeric value
                                // throws.
                                if (!long.TryParse(valore, out build)) {
                                    var message = String.Format("Invalid long value {0}", valore);
                                    Logger.Error(message);
                                    throw new ArgumentException(message);
                                }
                                versionInfo.Build = build;
                            }
                        }
                    }
                }
            }

            // If a setting code appears in more than one row, the later row overwrites the earlier
            // value.
            return versionInfo;
        }
    }
}
