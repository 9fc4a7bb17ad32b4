/*
 * A lookup control bound to the ClienteFornitoreMG lookup that adds TipoCf and Ordinamento to the
 * program start parameters and supplies a DTO with a fixed IdVoceTS. A null or empty extractor
 * array falls back to the default extractor, so ValueExtractor is never empty.
 */
using System;
using System.Linq;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Models;

namespace SolraDex.AlyCE.UI.Components {

    public class TMSCliForLookup : TMSLookup {

        public TMSCliForLookup() : this(null) {
        }

        public TMSCliForLookup(string[] valueExtractor) : base(TMSCLiForLookupDescriptor.CliForLookupName) {
            if (valueExtractor == null || !valueExtractor.Any()) {
                valueExtractor = new[] { TMSCLiForLookupDescriptor.CliForValueExtractor };
            }
            ValueExtractor = valueExtractor;
        }

        public Int32 TipoCf {
            get;
            set;
        }

        public String Ordinamento {
            get;
            set;
        }

        protected override StartProgramInfo CreateStartProgramInfo(LookupInfoDTO dto) {
            var info = base.CreateStartProgramInfo(dto);

            // TipoCf is sent as text and becomes "0" when it was never set, while Ordinamento is
            // passed as it stands, null when unset.
            info.AddParam("tipocf", Convert.ToString(TipoCf));
            info.AddParam("ordinamento", Ordinamento);

            return info;
        }

        /// <summary>
        /// Supplies the DTO subclass whose IdVoceTS does not depend on any state.
        /// </summary>
        protected override LookupInfoDTO GetDTO() {
            return new CliForLookupInfoDTO();
        }
    }

    class CliForLookupInfoDTO : LookupInfoDTO {
        public override string IdVoceTS {
            get {
                return "5042";
            }
        }
    }
}
