/*
 * Holds the table-entity pairs and the internal and external suggested relations read from a
 * definition file, plus the Group, Component and CustomizationLevel of its global section. Load
 * reads the file line by line and switches among four section parsers on '%' header lines. Every
 * other line goes to the current parser. Each parser is built with this instance and stores its
 * results through the internal Add methods, which drop nulls and duplicates.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    public class TablesAndRelations
    {
        public string Group { get; set; }
        public string Component { get; set; }
        public byte CustomizationLevel { get; set; }

        private IList<TablesEntityPair> tableEntityPairs = new List<TablesEntityPair>();
        public IEnumerable<TablesEntityPair> TableEntityPairs { get { return tableEntityPairs; } }

        private IList<SuggestedRelation> internalSuggestedRelations = new List<SuggestedRelation>();
        public IEnumerable<SuggestedRelation> SuggestedInternalRelations { get { return internalSuggestedRelations; } }

        private IList<SuggestedRelation> externalSuggestedRelations = new List<SuggestedRelation>();
        public IEnumerable<SuggestedRelation> SuggestedExternalRelations { get { return externalSuggestedRelations; } }

        private char[] separators = new char[] { ' ', '\t' };

        /// <summary>
        /// Only the global values are reset. The three lists keep what earlier Load calls added, so
        /// several files accumulate into one instance.
        /// </summary>
        public void Load(string fileName)
        {
            var globalParser = new GlobalSectionLineParse(this);
            var entityParser = new TableEntityLineParse(this);
            var internalRelParser = new InternalRelationLineParse(this);
            var externalRelParser = new ExternalRelationLineParse(this);

            ILineParser currentParser = null;

            Group = String.Empty;
            Component = String.Empty;
            CustomizationLevel = 0;

            var lineCount = 0;
            foreach (var line in File.ReadLines(fileName))
            {
                lineCount++;

                // The trimmed line is used only to detect blank lines, '#' comments and headers;
                // the parser receives the original line with its whitespace.
                var trimmedLine = line.Trim();
                if (trimmedLine.Length == 0 || trimmedLine.StartsWith("#"))
                {
                    continue;
                }
                // Headers are matched by prefix, so a line such as '%Entity2' also selects the
                // entity parser, and any text after the header is ignored.
                if (trimmedLine.StartsWith("%Global"))
                {
                    currentParser = globalParser;
                    continue;
                }
                if (trimmedLine.StartsWith("%Entity"))
                {
                    currentParser = entityParser;
                    continue;
                }
                if (trimmedLine.StartsWith("%InternalRelations"))
                {
                    currentParser = internalRelParser;
                    continue;
                }
                if (trimmedLine.StartsWith("%ExternalRelations"))
                {
                    currentParser = externalRelParser;
                    continue;
                }
                try
                {
                    // Lines before the first header have no parser and are skipped without error.
                    if (currentParser != null)
                        currentParser.Parse(line);
                }
                catch (Exception ex)
                {
                    // lineCount counts every physical line, including blanks and comments, so it
                    // matches the 1-based line number in the file. Only the inner message is
                    // carried into the new exception.
                    var message = String.Format("File {0} Riga {1} : {2}", fileName, lineCount, ex.Message);
                    throw new Exception(message);
                }
            }
        }

        internal void AddSuggestedExternalRelation(SuggestedRelation te)
        {
            if (te == null)
                return;

            // Duplicates are found with Contains, that is, by the element's Equals. The first
            // entry is kept and any repeat is only logged.
            if (!externalSuggestedRelations.Contains(te))
                externalSuggestedRelations.Add(te);
            else
                ReverseEngineeringFromDBExecutor.Logger(String.Format("Relazione esterna già definita {0}", te));
        }

        internal void AddSuggestedInternalRelation(SuggestedRelation te)
        {
            if (te == null)
                return;

            if (!internalSuggestedRelations.Contains(te))
                internalSuggestedRelations.Add(te);
            else
                ReverseEngineeringFromDBExecutor.Logger(String.Format("Relazione interna già definita {0}", te));

        }

        internal void AddTableEntityPairs(TablesEntityPair te)
        {
            if (te == null)
                return;

            // Pairs follow the same rule as the relation lists: a repeated pair is logged rather
            // than added, and the first one is kept.
            if (tableEntityPairs.Contains(te))
                ReverseEngineeringFromDBExecutor.Logger(String.Format("Entità già presente {0}", te));
            else
                tableEntityPairs.Add(te);
        }
    }
}
