/*
 * Bundles one each of the ATECO, NACE, RAE and SAE codings with a list of SIC codings.
 */
using System.Collections.Generic;

    public class Ateco_Info
    {
        public AtecoCoding codifica_ateco { get; set; }
        public NaceCoding codifica_nace { get; set; }
        public List<SicCoding> codifiche_sic { get; set; }
        public RaeCoding codifica_rae { get; set; }
        public SaeCoding codifica_sae { get; set; }
    }
