using System;
using SolraDex.AlyCE.ReverseEngineeringFromDB;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    internal class GlobalSectionLineParse : ILineParser
    {
        internal const string PhGroupName = "groupname";

        internal const string PhComponentName = "componente";

        internal const string PhCustomizationLevel = "customizationlevel";

        private TablesAndRelations tr;

        private char[] separators = new[] { ' ', '\t', '=' };

        public GlobalSectionLineParse(TablesAndRelations tr) {
            this.tr = tr;
        }

        /// <summary>
        /// Lines of the form Key=Value and Key Value are both accepted. Keys are matched
        /// case-insensitively.
        /// </summary>
        public void Parse(string line) {
            // NOTE: sono supportate 2 varianti con righe come: GroupName=Logistica
            // oppure con spazi/tab GroupName morbido

            var pair = line.Split(separators, StringSplitOptions.RemoveEmptyEntries);
            if (pair.Length == 0)
                return; // trovata riga vuota, ok

            var key = pair[0].Trim().ToLower();
            // A key with no value yields a single token, and its value is then taken as
            // empty.
            var value = pair.Length > 1 ? pair[1] : string.Empty;

            if (string.Equals(key, PhGroupName, StringComparison.InvariantCultureIgnoreCase)) {
                tr.Group = value.Trim();
            } else if (string.Equals(key, PhComponentName, StringComparison.InvariantCultureIgnoreCase)) {
                tr.Component = value.Trim();
            } else if (string.Equals(key, PhCustomizationLevel, StringComparison.InvariantCultureIgnoreCase)) {
                byte b;
                // Values outside 0-255 or non-numeric values are logged, and the previous level is
                // kept.
                if (!byte.TryParse(value.Trim(), out b)) {
                    // non blocco, perchè continuo a digerit le altre righe
                    ReverseEngineeringFromDBExecutor.Logger("Valore di CustomizationLevel non valido (0-255)");
                } else {
                    tr.CustomizationLevel = b;
                }
            } else {
                // non blocco, perchè continuo a digerit le altre righe
                var msg = string.Format("Variabile '{0}' non gestita. Variabili supportate:\n{1} - {2} - {3}", key, PhGroupName, PhComponentName, PhCustomizationLevel);
                ReverseEngineeringFromDBExecutor.Logger(msg);
            }
        }
    }
}
