namespace SolraDex.Alyante.Biz.MG_Documenti.COMInterfaces
{
    /// <summary>
    /// Indica l' evento scatenato in caso venga rilevato un warning sul documento.
    /// </summary>
    internal delegate void WarningAntiriciclaggioOccurredEventHandler(object sender, WarningAntiriciclaggioOccurredEventArgs e);

    /// <summary>
    /// Indica l' evento scatenato in caso venga rilevato un warning sul documento.
    /// </summary>
    internal delegate void WarningCartaCreditoOccurredEventHandler(object sender, WarningCartaCreditoOccurredEventArgs e);

    /// <summary>
    /// Indica l' evento scatenato in caso venga rilevato un warning sul documento.
    /// </summary>
    internal delegate void WarningEsigibilitaDifferitaEventHandler(object sender, WarningEsigibilitaDifferitaEventArgs e);

    /// <summary>
    /// Indica l' evento scatenato in caso venga rilevato un warning sul documento.
    /// </summary>
    internal delegate void WarningIVA21OccurredEventHandler(object sender, WarningIVA21OccurredEventArgs e);

    /// <summary>
    /// Indica l' evento scatenato in caso venga rilevato un warning sul documento.
    /// </summary>
    internal delegate void WarningIVA22OccurredEventHandler(object sender, WarningIVA22OccurredEventArgs e);

    /// <summary>
    /// Indica l' evento scatenato in caso venga rilevato un warning sul documento.
    /// </summary>
    internal delegate void WarningOccurredEventHandler(object sender, WarningOccurredEventArgs e);

    /// <summary>Indica i tipi di stato dell'articolo per la gestione del blocco.</summary>
    internal enum tsBloccoStatiArt
    {
        /// <summary>Indica lo stato dell'articolo che non richiede il blocco.</summary>
        tsBloccoStatiArtOk = 0,

        /// <summary>Indica lo stato dell'articolo che richiede la conferma per continuare.</summary>
        tsBloccoStatiArtRichiedereSblocco = 1,

        /// <summary>Indica lo stato dell'articolo che non permette la prosecuzione.</summary>
        tsBloccoStatiArtBlocco = 2
    }

    /// <summary>Indica i tipi di stato dell'articolo per la gestione del blocco.</summary>
    internal enum tsBloccoStatiArtBatch
    {
        /// <summary>Indica lo stato dell'articolo che non richiede il blocco.</summary>
        tsBloccoStatiArtBatchOk = 0,

        /// <summary>Indica lo stato dell'articolo che richiede la conferma per continuare.</summary>
        tsBloccoStatiArtBatchRichiedereSblocco = 1,

        /// <summary>Indica lo stato dell'articolo che non permette la prosecuzione.</summary>
        tsBloccoStatiArtBatchBlocco = 2
    }

    /// <summary>
    /// L'enumerativo contenente i plugin standard
    /// </summary>
    internal enum tsEnumPlugInStandard : int
    {
        /// <summary>
        /// tsPlugInCostruzioni
        /// </summary>
        tsPlugInCostruzioni = 1,
    }

    /// <summary>Indica i tipi di stato della giacenza negativa.</summary>
    internal enum tsGiacNeg
    {
        /// <summary>Indica lo stato per la giacenza che non richiede il blocco.</summary>
        tsGiacNegOk = 0,

        /// <summary>Indica lo stato per la giacenza che richiede la conferma per continuare.</summary>
        tsGiacNegRichiedereForzatura = 1,

        /// <summary>Indica lo stato per la giacenza che non permette la prosecuzione.</summary>
        tsGiacNegBloccareDocumento = 2
    }

    /// <summary>Indica i tipi di stato della giacenza negativa.</summary>
    internal enum tsGiacNegBatch
    {
        /// <summary>Indica lo stato per la giacenza che non richiede il blocco.</summary>
        tsGiacNegBatchOk = 0,

        /// <summary>Indica lo stato per la giacenza che richiede la conferma per continuare.</summary>
        tsGiacNegBatchRichiedereForzatura = 1,

        /// <summary>Indica lo stato per la giacenza che non permette la prosecuzione.</summary>
        tsGiacNegBatchBloccareDocumento = 2
    }

    /// <summary>
    /// L'enumerativo tsInitModifyAllDocumenti.
    /// </summary>
    internal enum tsInitModifyAllDocumenti
    {
        /// <summary>
        /// tsInitModifyAllDocumentiOk
        /// </summary>
        tsInitModifyAllDocumentiOk = 0,

        /// <summary>
        /// tsInitModifyAllDocumentiErrore
        /// </summary>
        tsInitModifyAllDocumentiErrore = 99
    }

    /// <summary>
    /// L'enumerativo tsModQtaConsBatch.
    /// </summary>
    internal enum tsModQtaConsBatch
    {
        /// <summary>
        /// tsModQtaConsBatchOk
        /// </summary>
        tsModQtaConsBatchOk = 0,

        /// <summary>
        /// tsModQtaConsBatchNonEsiste
        /// </summary>
        tsModQtaConsBatchNonEsiste = 1,

        /// <summary>
        /// tsModQtaConsBatchErrore
        /// </summary>
        tsModQtaConsBatchErrore = 99
    }

    /// <summary>
    /// L'enumerativo tsNonEvadCorpoBatch.
    /// </summary>
    internal enum tsNonEvadCorpoBatch
    {
        /// <summary>
        /// tsNonEvadCorpoBatchOk
        /// </summary>
        tsNonEvadCorpoBatchOk = 0,

        /// <summary>
        /// tsNonEvadCorpoBatchNonEsiste
        /// </summary>
        tsNonEvadCorpoBatchNonEsiste = 1,

        /// <summary>
        /// tsNonEvadCorpoBatchErrore
        /// </summary>
        tsNonEvadCorpoBatchErrore = 99
    }

    /// <summary>
    /// L'enumerativo tsNonEvadTestataBatch.
    /// </summary>
    internal enum tsNonEvadTestataBatch
    {
        /// <summary>
        /// tsNonEvadTestataBatchOk
        /// </summary>
        tsNonEvadTestataBatchOk = 0,

        /// <summary>
        /// tsNonEvadTestataBatchNonEsiste
        /// </summary>
        tsNonEvadTestataBatchNonEsiste = 1,

        /// <summary>
        /// tsNonEvadTestataBatchErrore
        /// </summary>
        tsNonEvadTestataBatchErrore = 99
    }

    /// <summary>
    /// Attributo che identifica se i documenti sono intracomunitari e di quale tipo.
    /// </summary>
    public enum tsRegDocIntra
    {
        /// <summary>Indica che il documento non è intracomunitario.</summary>
        tsRegDocIntraNo = 0,

        /// <summary>Indica che il documento è intracomunitario.</summary>
        tsRegDocIntraSi = 1,

        /// <summary>Indica che il documento è un RSM intracomunitario.</summary>
        tsRegDocIntraRSM = 2
    }
}
