// The field names of the line recordsets that the biz hands to the document service are the
// column names that the line entities keep in their DatabaseInformations.
global using DocCorpoLottoFields = SolraDex.Alyante.MG_Documenti.DocumentoCorpoLottoMG.DatabaseInformations;
global using DocCorpoProvFields = SolraDex.Alyante.MG_Documenti.DocumentoCorpoProvvigioniMG.DatabaseInformations;
global using DocCorpoRiferimentoFields = SolraDex.Alyante.MG_Documenti.DocumentoCorpoRiferimentoMG.DatabaseInformations;
