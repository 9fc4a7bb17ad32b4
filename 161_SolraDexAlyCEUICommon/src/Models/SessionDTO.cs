/*
 * Reads session settings from a JSON text into a read-only object. Parse streams the tokens with a
 * JsonTextReader instead of binding to a type: each time it meets a property name whose path
 * matches a known key, it reads the next value into the matching property. Keys it does not know
 * are skipped, and missing keys leave the defaults, null for strings and false for flags. The
 * setters are private, so Parse is the only way to fill an instance. ToString shows only the user.
 */
using System.IO;
using Newtonsoft.Json;

namespace SolraDex.AlyCE.UI.Common.Models
{
    internal class SessionDTO
    {
        /// <summary>
        /// Key matching is case-sensitive: "User" or "USER" does not match "user" and is skipped.
        /// </summary>
        private const System.StringComparison Comparison = System.StringComparison.InvariantCulture;

        internal static SessionDTO Parse(string json)
        {
            // A null json makes the StringReader constructor throw; invalid JSON makes reader.Read
            // throw partway through.
            using (JsonReader reader = new JsonTextReader(new StringReader(json)))
            {
                SessionDTO result = new SessionDTO();
                while (reader.Read())
                {
                    if (reader.TokenType ==  JsonToken.PropertyName)
                    {
                        // At a property name token the reader's path is just the name for
                        // top-level properties, so only top-level keys match; a nested one such as
                        // {"a":{"user":"x"}} has path "a.user" and is ignored.
                        string currentPath = reader.Path;
                        if (string.Equals("user", currentPath, Comparison))
                        {
                            // ReadAsString advances to the value token and returns it as a string,
                            // or null for a JSON null; if a key appears twice, the last value
                            // wins.
                            string user = reader.ReadAsString();
                            result.User = user;
                        }
                        else if (string.Equals("useridtp", currentPath, Comparison))
                        {
                            string user = reader.ReadAsString();
                            result.UserIdTP = user;
                        }
                        else if (string.Equals("idaziendatp", currentPath, Comparison))
                        {
                            string idAzienda = reader.ReadAsString();
                            result.IdAziendaTp = idAzienda;
                        }
                        else if (string.Equals("idaziendaalyante", currentPath, Comparison))
                        {
                            string idAzienda = reader.ReadAsString();
                            result.IdAziendaAlyante = idAzienda;
                        }
                        else if (string.Equals("ragsocaziendaalyante", currentPath, Comparison))
                        {
                            string ragSoc = reader.ReadAsString();
                            result.RagSocAziendaAlyante = ragSoc;
                        }
                        else if (string.Equals("cultureinfo", currentPath, Comparison))
                        {
                            string userCulture = reader.ReadAsString();
                            result.CultureInfo = userCulture;
                        }
                        else if (string.Equals("vnextactive", currentPath, Comparison))
                        {
                            // The flag is read as a raw token and unboxed, so the value must be a
                            // JSON boolean: a string such as "true" or a null makes the cast
                            // throw.
                            reader.Read();

                            result.VnextActive = (bool)reader.Value;
                        }
                        else if (string.Equals("legacyactive", currentPath, Comparison))
                        {
                            reader.Read();

                            result.LegacyActive = (bool)reader.Value;
                        }
                        else if (string.Equals("pipeid", currentPath, Comparison))
                        {
                            string pipeId = reader.ReadAsString();
                            result.PipeId = pipeId;
                        }
                        else if (string.Equals("pipeready", currentPath, Comparison))
                        {
                            reader.Read();
                            result.PipeReady = (bool)reader.Value;
                        }
                        else if (string.Equals("connectionstring", currentPath, Comparison))
                        {
                            string connStr = reader.ReadAsString();
                            result.ConnectionString = connStr;
                        }
                    }
                }

                // Properties absent from the JSON keep their defaults, so an empty object {}
                // yields all-null strings and all-false flags.
                return result;
            }
        }

        internal string User { get; private set; }

        internal string UserIdTP { get; private set; }

        internal string IdAziendaTp { get; private set; }

        internal string IdAziendaAlyante { get; private set; }

        internal string RagSocAziendaAlyante { get; private set; }

        internal string CultureInfo { get; private set; }

        internal bool VnextActive { get; private set; }

        internal bool LegacyActive { get; private set;}

        internal string PipeId { get; private set;}

        internal bool PipeReady { get; private set;}

        internal string ConnectionString { get; private set; }

        /// <summary>
        /// Only the user is included, for example "User: mario".
        /// </summary>
        public override string ToString()
        {
            return string.Format("User: {0}", User);
        }
    }
}
