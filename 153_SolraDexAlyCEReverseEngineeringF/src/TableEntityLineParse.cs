using System;
using System.Linq;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    /// <summary>
    /// Gestisce il parsing della seguente «{Mappatura} [<EntityName>]
    /// ARANAGRAFICHE ANAGRAFICA
    /// ARANAGRAFICHEKPI ANAGRAFICAKPI
    /// ABANCHEABI BANCHEABI
    /// ATABVALORIDOMINIO VALORIDOMINIO
    /// SAZPLUSAUTENTIBATCH AUTENTIBATCH
    /// </summary>
    internal class TableEntityLineParse : ILineParser
    {
        private TablesAndRelations tablesAndRelations; 

        public TableEntityLineParse(TablesAndRelations tablesAndRelations) {
            this.tablesAndRelations = tablesAndRelations;
        }

        private char[] separators = new[] { ' ', '\t' };

        /// <summary>
        /// A malformed line yields null, and that null is passed on to AddTableEntityPairs
        /// unchanged.
        /// </summary>
        public void Parse(string line) {
            var tablesEntityPair = ParseTableEntityMap(line);
            tablesAndRelations.AddTableEntityPairs(tablesEntityPair);
        }

        /// <summary>
        /// prende una linea tipo «ARANAGRAFICHE ANAGRAFICA» 
        /// e restituisce una coppia TableName EditingName
        /// che rappresentano il nome della tabella e della entity
        /// </summary>
        /// <param name="line"></param>
        /// <returns></returns>
        private TablesEntityPair ParseTableEntityMap(string line) {
            if (string.IsNullOrEmpty(line))
                return null;

            //split
            var tokens = line.Split(separators, StringSplitOptions.RemoveEmptyEntries);
            // At least a table name is required; a missing entity name is built from the table name
            // below.
            if (tokens.Length < 1)
                return null;

            var tableName = tokens[0];

            var entityName = tokens.Count() > 1
                ? tokens[1]
                : NamingConvention.BuildEntityName(tableName);
            
            var root = false;
            // The optional third token marks a root entity only when it is exactly "root"
            // (case-insensitive).
            if (tokens.Count() > 2)
                root = (tokens[2].ToLower().Equals("root"));

            string bizName = null;
            if (tokens.Count() > 3)
                bizName = tokens[3].Trim();

            // The marker is searched across the whole line, so the word "iscustom" anywhere, even
            // inside a name, sets the flag.
            var isCustom = line.ToLower().Contains("iscustom");

            if (string.IsNullOrEmpty(tableName) || string.IsNullOrEmpty(entityName))
                return null;

            var tableEntityPair = new TablesEntityPair(tableName, entityName);
            tableEntityPair.IsRoot = root;
            tableEntityPair.BizName = bizName;
			// The global settings are copied as they stand when this line is read, so the global
			// section must come before the mappings.
			tableEntityPair.Component = tablesAndRelations.Component;
			tableEntityPair.Group = tablesAndRelations.Group;
            tableEntityPair.CustomizationLevel = tablesAndRelations.CustomizationLevel;
            tableEntityPair.IsCustom = isCustom;

            return tableEntityPair;
        }

    }
}
