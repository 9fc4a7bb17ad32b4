namespace SolraDex.FenriVia.MG_TabelleModulo.DTO {
    
    
    /// <summary>
    /// The generated half of ClienteFornitoreMGDTO: the fields behind its properties.
    /// </summary>
    public partial class ClienteFornitoreMGDTO {
        
        private System.Guid GuidField;
        
        private decimal CliForField;
        
        private string ContrattoField;
        
        private System.Nullable<System.DateTime> DatavalivaField;
        
        private decimal DittaCg18Field;
        
        private int Flgart62Field;
        
        private decimal FlgAttivoField;
        
        private decimal FlgCointestatiField;
        
        private decimal FlgInterCompanyField;
        
        private System.Nullable<decimal> GGScadFixField;
        
        private System.Nullable<decimal> GruppoCg10Field;
        
        private System.Nullable<int> IdCliForField;
        
        private System.Nullable<decimal> IdmediaCg99Field;
        
        private int IndElenchiMov3000Field;
        
        private System.Nullable<System.DateTime> LastchangeField;
        
        private System.Nullable<decimal> ProgrEf08Field;
        
        private decimal TipoCfField;
        
        private System.Nullable<decimal> TipocfCg40Field;
        
        private SolraDex.FenriVia.CO_TabelleModulo.DTO.AnagraficaGeneraleCODTO AnagraficaField;
        
        private SolraDex.FenriVia.CO_TabelleModulo.DTO.AnagraficaGeneraleCODTO AnagraficaBlackListField;
        
        private SolraDex.FenriVia.MG_TabelleModulo.DTO.CliForCIGCUPMGDTO[] CliForCIGCUPMGField;
        
        private SolraDex.FenriVia.MG_TabelleModulo.DTO.CliForContoCorrenteMGDTO[] CliForContoCorrenteMGField;
        
        private SolraDex.FenriVia.MG_TabelleModulo.DTO.CliForDatiAccompagnamentoMGDTO CliForDatiAccompagnamentoMGField;
        
        private SolraDex.FenriVia.MG_TabelleModulo.DTO.CliForDatiFattPAMGDTO CliForDatiFattPAMGField;
        
        private SolraDex.FenriVia.CO_TabelleModulo.DTO.CodIvaCODTO CodIvaCOField;
        
        private SolraDex.FenriVia.CO_TabelleModulo.DTO.CondizionePagamentoCODTO CondizionePagamentoCOField;
        
        private SolraDex.FenriVia.CG_TabelleModulo.DTO.ContoPdcCGDTO ContoMerceField;
        
        private SolraDex.FenriVia.CG_TabelleModulo.DTO.ContoPdcCGDTO ContoResoField;
        
        private SolraDex.FenriVia.MG_TabelleModulo.DTO.CliForClassificazioniMGDTO DatiClassificazioneField;
        
        private SolraDex.FenriVia.MG_TabelleModulo.DTO.IndiceContabileCliForMGDTO IndiceContabileField;
        
        private SolraDex.FenriVia.CO_TabelleModulo.DTO.AnagraficaIntermedioCODTO IntermedioField;
        
        private SolraDex.FenriVia.CO_TabelleModulo.DTO.SedeCODTO SedeCOField;
        
        private SolraDex.FenriVia.CO_Extendibility.DTO.StatoAttualeDTO StatoAttualeCOField;
        
        private SolraDex.FenriVia.MG_TabelleModulo.DTO.UfficioPAMGDTO[] UfficioPAMGField;
        
        private SolraDex.FenriVia.CO_TabelleModulo.DTO.ValutaCODTO ValutaCOField;
    }
}
