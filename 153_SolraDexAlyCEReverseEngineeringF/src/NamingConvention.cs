/*
 * Builds PascalCase entity, property and biz names from database table and column names. Names are
 * lowercased and split on underscores, and each piece is title-cased with the current culture. The
 * prefixes flg, ind, cod and prog are kept as a capitalised block of their own. Property names
 * first drop the text before the first underscore.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    public static class NamingConvention
    {
        private static string PascalCaseName(string fieldName)
        {
            var separators = new[] { "_" };
            // taglio le parole separate da trattino
            var temp = fieldName.ToLowerInvariant().Split(separators, StringSplitOptions.RemoveEmptyEntries);

            var titles = new List<string>();
            var sb = new StringBuilder();
            foreach (var tmp in temp) {
                // do una maiuscola alla prima lettera
                var title = TitleWithKnownPrefix(tmp);
                sb.Append(title);
            }
            return sb.ToString();
        }

        #region Normazilzazione secondo PascalCase
        public static string BuildBizName(string entityName) {
            return string.Format("{0}Biz", entityName);
        }

        /// <summary>
        /// The whole table name is used, so AR_ANAGRAFICHE gives ArAnagrafiche.
        /// </summary>
        public static string BuildEntityName(string tableName) {
            return PascalCaseName(tableName);
        }

        public static string BuildPropertyName(string fieldName) {
            try {
				// salto i campi customizzati COL5 che hanno la API diversa perchè dal db:
				// CO5L_COD_DA_INSERIRE -> CodDaInserire.. non ci attacco più l'ISO o idem
				if (fieldName.Length > 4 && fieldName.Substring(0,4) == "CO5L")
					return fieldName;

                // Example: D_PROGEVENTIDSTATO keeps _PROGEVENTIDSTATO, which splits to
                // progeventidstato and becomes ProgEventidstato; a name without an underscore,
                // such as DESCRIZIONE, is used whole and gives Descrizione.
                string baseFieldName = null;

                // spezzo il nome del campo in quanto / D_PROGEVENTIDSTATO /: D è prefisso della tabella
                if (fieldName.Contains('_'))
                    baseFieldName = fieldName.Substring(fieldName.IndexOf('_'));
                else
                    baseFieldName = fieldName;


                if (IsKeyWord(baseFieldName)) {
                    return PascalCaseName(fieldName);
                }

                return PascalCaseName(baseFieldName);
            } catch (Exception ex) {
                // Any failure, including a null name, is rethrown as ArgumentException carrying
                // the original as inner exception.
                throw new ArgumentException(string.Format("Errore normalizzazione nome campo {0}", fieldName), ex);
            }
        }

        static bool IsKeyWord(string freePrefix) {
            return freePrefix.ToUpper() == "GUID";
        }

        /// <summary>
        /// Input is already lowercase. Examples: codart gives CodArt and codice gives Codice.
        /// Indirizzo does not start with indice, so it gives IndIrizzo.
        /// </summary>
        private static string TitleWithKnownPrefix(string s) {
            var info = CultureInfo.CurrentCulture.TextInfo;
            string ret;
            if (s.StartsWith("flg")) {
                ret = info.ToTitleCase(s.Substring(3));
                ret = "Flg" + ret;
            } else if (s.StartsWith("ind") && !s.StartsWith("indice")) {
                ret = info.ToTitleCase(s.Substring(3));
                ret = "Ind" + ret;
            } else if (s.StartsWith("cod") && !s.StartsWith("codice")) {
                ret = info.ToTitleCase(s.Substring(3));
                ret = "Cod" + ret;
            } else if (s.StartsWith("prog") && !s.StartsWith("progressivo")) {
                ret = info.ToTitleCase(s.Substring(4));
                ret = "Prog" + ret;
            } else {
                ret = info.ToTitleCase(s);
            }
            return ret;
        }
        #endregion

    }
}
