namespace SolraDex.AlyCE.Dal
{
    using System;
    using SolraDex.AlyCE.Protocol;

    /// <summary>
    /// A state of a document workflow (flusso) as a range value: Value and Code hold the state id,
    /// Description the state's name.
    /// </summary>
    public class RangeValueState : RangeValueItem
    {
        public short IdFlusso { get; set; }

        public string DescrFlusso { get; set; }

        public byte IndTipoStato { get; set; }

        public int Color { get; set; }

        public int Seq { get; set; }

        public byte FlgStatoDefault { get; set; }

        public byte FlgFlussoDefault { get; set; }

        public DateTime? DataValidita { get; set; }

        /// <summary>
        /// The values of IndTipoStato that the state workflow (163) treats apart: a state that asks
        /// for a decision (approve or reject), and the state a rejection leads to.
        /// </summary>
        public static class TipoStatoDecision
        {
            public const byte Decision = 2;
            public const byte Rifiuta = 3;
        }

        /// <summary>
        /// True when both items belong to the same workflow with the same validity date.
        /// </summary>
        public static bool CheckFlussoDataValidita(RangeValueItem item, RangeValueItem other)
        {
            var state = item as RangeValueState;
            var otherState = other as RangeValueState;
            if (state == null || otherState == null)
            {
                return state == otherState;
            }
            return state.IdFlusso == otherState.IdFlusso && state.DataValidita == otherState.DataValidita;
        }
    }
}
