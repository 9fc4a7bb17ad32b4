namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    enum EnumTabelleListini
    {
        /// <summary>
        /// Zero means no price list matched; all real tables are 1 or higher.
        /// </summary>
        NessunListino = 0,
        // Per i prezzi Acquisto / Vendita Articolo / Cliente / Fornitore
        ArticoloAnagrafica = 1,
        ArticoloDeposito = 2,
        ArticoloMacroareaAreaZona = 3,
        ArticoloMacrocategoriaCategoriaSottocategoria = 4,
        ArticoloScaglioniQuantita = 5,
        ArticoloCampagna = 6,
        ClienteFornitoreAnagrafica = 7,
        ClienteFornitoreArticolo = 8,
        ClienteFornitoreArticoloDeposito = 9,
        ClienteFornitoreDestinatarioArticolo = 10,
        ClienteFornitoreScaglioniQuantita = 11,
        ClienteFornitoreCodiceParlante = 12,
        ClienteFornitoreIntervalliCodParlante = 13,
        // Per i prezzi delle classi di sconto
        ClienteFornitoreClassiSconto = 14,
        /// <summary>
        /// Values 14 to 20 cover discount classes, with or without category and short-code
        /// refinements.
        /// </summary>
        MacrocategoriaCategoriaSottocategoria = 15,
        MacrocategoriaCategoriaSottocategoriaCodiceParlante = 16,
        MacrocategoriaCategoriaSottocategoriaIntervalliCodParlante = 17,
        MacrocategoriaCategoriaSottocategoriaSubcodiceCodiceParlante = 18,
        ClassiSconto = 19,
        ClassiScontoMacrocategoriaCategoriaSottocategoria = 20,
        // Per i prezzi delle classi di articoli
        Subcodice = 21,
        SubcodiceCodiceParlante = 22,
        CodiceParlante = 23,
        IntervalliCodiceParlante = 24,
        CodiceParlanteScaglioniQuantita = 25,
        // Per i prezzi per listino
        Listini99Prezzi = 26,
        ListiniPiuArticoli = 27,
        // Per i prezzi delle classi di articoli
        ArticoliClientiFornitori = 28,
        // Per tabella utlimi prezzi clifo e articoli
        UltimiPrezziArticoliClientiFornitori = 29,
        // Prezzirzi fasi produttive
        FaseUnit = 30,
        /// <summary>
        /// Values 30 to 41 are production phase prices, in three groups: unit, tiered and time
        /// based.
        /// </summary>
        FaseClienteFornitoreUnit = 31,
        FaseArticoloUnit = 32,
        FaseClienteFornitoreArticoloUnit = 33,
        FaseScagl = 34,
        FaseClienteFornitoreScagl = 35,
        FaseArticoloScagl = 36,
        FaseClienteFornitoreArticoloScagl = 37,
        /// <summary>
        /// The time-based group uses only the supplier, not customers, unlike the unit and tiered
        /// groups.
        /// </summary>
        FaseTemp = 38,
        FaseFornitoreTemp = 39,
        FaseArticoloTemp = 40,
        FaseFornitoreArticoloTemp = 41,
    }
}
