/*
 * Definition of an output, with optional form and query ids, an embedded type, and export, print,
 * report and mail sub-definitions. Every type in this group is marked obsolete with the error
 * flag, so references from non-obsolete code fail to compile.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace SolraDex.AlyCE.Dal.LongOperationEngine
{
    [Obsolete("non usare", true)]
    public sealed class FW_OutputDefinitions
    {
        public FW_OutputDefinitions()
        {
            Export = new HashSet<FW_OutputExportDefinitions>();
        }

        public Guid Id { get; set; }

        public string Description { get; set; }

        public Guid? FormDefinitionId { get; set; }
        
        public string BizName { get; set; }

        public Guid? QueryId { get; set; }

        public int EmbeddedType { get; set; }

        public ICollection<FW_OutputExportDefinitions> Export { get; set; }

        public FW_OutputPrintDefinitions Print { get; set; }

        public FW_OutputReportDefinitions Report { get; set; }

        public FW_OutputMailDefinitions Mail { get; set; }

        [Timestamp]
        public byte[] VersionTS { get; set; }
    }
}
