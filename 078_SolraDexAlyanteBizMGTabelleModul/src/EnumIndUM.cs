namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    /// <summary>
    /// Indica se riga prezzo letta è stata trovata con unità di misura 2 o no
    /// </summary>
    enum EnumIndUM
    {
        /// <summary>
        /// Numbering starts at 1; a zero value matches no member.
        /// </summary>
        UnitaDiMisura1 = 1,
        UnitaDiMisura2 = 2,
        UnitaDiMisuraCF = 3,
    }
}
