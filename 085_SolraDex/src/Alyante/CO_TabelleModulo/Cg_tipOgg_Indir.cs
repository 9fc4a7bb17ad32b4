namespace SolraDex.Alyante.CO_TabelleModulo
{
    /// <summary>
    /// The address types whose street the general registry copies into its heading fields
    /// (values of TipoIndirizzoCO): the residence into IndirizzoCO, the correspondence address
    /// into IndirCor and the legal address into IndFiscale.
    /// </summary>
    public enum Cg_tipOgg_Indir
    {
        Indirizzo = TipoIndirizzoCO.Residenza,
        IndirCor = TipoIndirizzoCO.Corrispondenza,
        IndirFiscale = TipoIndirizzoCO.IndirizzoLegale
    }
}
