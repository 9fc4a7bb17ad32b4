namespace SolraDex.Alyante.Biz.MG_Documenti
{
    using System;
    using System.Linq;
    using SolraDex.Alyante.MG_Documenti;

    /// <summary>
    /// The changes of the fields of the document that the biz drives one by one: each writes the
    /// fields of its column(s) in the current record of its recordset (adding the record of a header
    /// extension or of a line extension when it has none).
    /// </summary>
    public partial class DocumentoService
    {
        public void AddNewDocCorpoCoin(bool alreadyAddNew = false, bool proponiConti = false)
        {
            AddNew(RecordsetType.RstDocCorpoCoin, alreadyAddNew);
        }

        public void AddNewDocDatiAcc(bool alreadyAddNew = false)
        {
            AddNew(RecordsetType.RstDocDatiAcc, alreadyAddNew);
        }

        public void AddNewDocTesAgenti(bool alreadyAddNew = false)
        {
            AddNew(RecordsetType.RstDocTesAgenti, alreadyAddNew);
        }

        public void AddNewDocTesOrd(bool alreadyAddNew = false)
        {
            AddNew(RecordsetType.RstDocTesOrd, alreadyAddNew);
        }

        public void AddNewDocTestaCoin(bool alreadyAddNew = false)
        {
            // The cost-accounting data of the header live on its lines (DO53): there is no header record.
        }

        public void AddNewDocTestaPers(bool alreadyAddNew = false)
        {
            AddNew(RecordsetType.RstDocTestaPers, alreadyAddNew);
        }

        public void AddNewDocTestaEst(bool alreadyAddNew = false)
        {
            AddNew(RecordsetType.RstDocTestaEst, alreadyAddNew);
        }

        public void AddNewDocTestaProge(bool alreadyAddNew = false)
        {
            AddNew(RecordsetType.RstDocTestaProge, alreadyAddNew);
        }

        public void AddNewDocTestaRatei(bool alreadyAddNew = false)
        {
            AddNew(RecordsetType.RstDocTestaRatei, alreadyAddNew);
        }

        public void AddNewDocTestaProv(bool alreadyAddNew = false)
        {
            AddNew(RecordsetType.RstDocTestaProv, alreadyAddNew);
        }

        public void AddNewDocTestaRif(bool alreadyAddNew = false)
        {
            AddNew(RecordsetType.RstDocTestaRif, alreadyAddNew);
        }

        public void AddNewDocTotali(bool alreadyAddNew = false)
        {
            AddNew(RecordsetType.RstDocTotali, alreadyAddNew);
        }

        public void AddNewDocCorpoLot(bool alreadyAddNew = false)
        {
            AddNew(RecordsetType.RstDocCorpoLot, alreadyAddNew);
        }

        public void AddNewDocCorpoPers(bool alreadyAddNew = false)
        {
            AddNew(RecordsetType.RstDocCorpoPers, alreadyAddNew);
        }

        public void AddNewDocCorpoProge(bool alreadyAddNew = false)
        {
            AddNew(RecordsetType.RstDocCorpoProge, alreadyAddNew);
        }

        public void AddNewDocCorpoEst(bool alreadyAddNew = false)
        {
            AddNew(RecordsetType.RstDocCorpoEst, alreadyAddNew);
        }

        public void AddNewDocCorpoOrd(bool alreadyAddNew = false)
        {
            AddNew(RecordsetType.RstDocCorpoOrd, alreadyAddNew);
        }

        public void AddNewDocCorpoRif(bool alreadyAddNew = false)
        {
            AddNew(RecordsetType.RstDocCorpoRif, alreadyAddNew);
        }

        public void AddNewDocCorpoRatei(bool alreadyAddNew = false)
        {
            AddNew(RecordsetType.RstDocCorpoRatei, alreadyAddNew);
        }

        public void ResetAgentiTestata()
        {
            Reset(RecordsetType.RstDocTesAgenti);
        }

        public void ResetTestataPersonalizzata()
        {
            Reset(RecordsetType.RstDocTestaPers);
        }

        public void ResetTestataEstesa()
        {
            Reset(RecordsetType.RstDocTestaEst);
        }

        public void ResetRigaPersonalizzata()
        {
            Reset(RecordsetType.RstDocCorpoPers);
        }

        public void ResetRigaEstesa()
        {
            Reset(RecordsetType.RstDocCorpoEst);
        }

        public void CambiaDocCorpoAliva(object codice)
        {
            Set(RecordsetType.RstDocCorpo, "ALIVA_CG28", codice);
        }

        public void CambiaDocCorpoAlivaEffettiva(object codice)
        {
            Set(RecordsetType.RstDocCorpo, "ALIVAEFF_CG28", codice);
        }

        public void CambiaDocCorpoIvaRidotta(object codice)
        {
            Set(RecordsetType.RstDocCorpo, "FLGIVARID", codice);
        }

        public void CambiaDocCorpoCIG(object codiceCIG)
        {
            Set(RecordsetType.RstDocCorpo, "CIG", codiceCIG);
        }

        public void CambiaDocCorpoCUP(object codiceCUP)
        {
            Set(RecordsetType.RstDocCorpo, "CUP", codiceCUP);
        }

        public void CambiaDocCorpoDescrizioniArticolo(object fvarDescrizione, object fvarDescrizioneEstesa)
        {
            Set(RecordsetType.RstDocCorpo, "DESCART", fvarDescrizione);
            Set(RecordsetType.RstDocCorpo, "ESTDESCART", fvarDescrizioneEstesa);
        }

        public void CambiaDocCorpoCodiceArticoloCliente(object fvarCodiceArticoloCliente)
        {
            Set(RecordsetType.RstDocCorpo, "CODARTCLI", fvarCodiceArticoloCliente);
        }

        public void CambiaDocCorpoCodiceArticoloFornitore(object fvarCodiceArticoloFornitore)
        {
            Set(RecordsetType.RstDocCorpo, "CODARTFOR", fvarCodiceArticoloFornitore);
        }

        public void CambiaDocCorpoFase(object codice)
        {
            Set(RecordsetType.RstDocCorpo, "CODFASE_PD12", codice);
        }

        public void CambiaDocCorpoCodPag(object codicePagamento)
        {
            Set(RecordsetType.RstDocCorpo, "CODPAG_CG62", codicePagamento);
        }

        public void CambiaDocCorpoSede(object codiceSede)
        {
            Set(RecordsetType.RstDocCorpo, "CODSEDE_CG31", codiceSede);
        }

        public void CambiaDocCorpoCodSpesa(object codiceSpesa, bool impostaDatiContabilitaIndustriale = true)
        {
            Set(RecordsetType.RstDocCorpo, "CODSPESA_MG04", codiceSpesa);
        }

        public void CambiaDocCorpoTestoFix(object codice)
        {
            Set(RecordsetType.RstDocCorpo, "CODTESTOFIX_MG62", codice);
        }

        public void CambiaDocCorpoColli(object num, bool flagRicalcolaQuantita1 = false, bool flagRicalcolaQuantita2 = false, bool flagRicalcolaQuantitaCF = false)
        {
            Set(RecordsetType.RstDocCorpo, "COLLI", num);
            if (flagRicalcolaQuantita1) QuantitaDaColli();
        }

        public void CambiaDocCorpoCostoTot(object costoTot)
        {
            Set(RecordsetType.RstDocCorpo, "COSTOTOT", costoTot);
        }

        public void CambiaDocCorpoCostoTotVal(object costoTot)
        {
            Set(RecordsetType.RstDocCorpo, "COSTOTOT_VAL", costoTot);
        }

        public void CambiaDocCorpoFlgContribPrev(object flagContribPrev)
        {
            Set(RecordsetType.RstDocCorpo, "FLGCONTRIBPREV", flagContribPrev);
        }

        public bool CambiaDocCorpoFlgEvasVal(object flagEvasVal)
        {
            Set(RecordsetType.RstDocCorpo, "FLGEVASVAL", flagEvasVal);
            return true;
        }

        public void CambiaDocCorpoDivisione(object idDivisione)
        {
            Set(RecordsetType.RstDocCorpo, "ID_CO1A", idDivisione);
        }

        public void CambiaDocCorpoIDConfBase(object fvarIDConfBase)
        {
            Set(RecordsetType.RstDocCorpo, "IDCONFBASE_CM12", fvarIDConfBase);
        }

        public void CambiaDocCorpoIndAliqTipo(object num)
        {
            Set(RecordsetType.RstDocCorpo, "INDALIQTIPO", num);
        }

        public void CambiaDocCorpoIndTipoOmag(object num)
        {
            Set(RecordsetType.RstDocCorpo, "INDTIPOOMAG", num);
        }

        public void CambiaDocCorpoIndTipoRiga(object num)
        {
            Set(RecordsetType.RstDocCorpo, "INDTIPORIGA", num);
        }

        public void CambiaDocCorpoMagPer1(object num)
        {
            Set(RecordsetType.RstDocCorpo, "MAGPER1", num);
        }

        public void CambiaDocCorpoMagPer2(object num)
        {
            Set(RecordsetType.RstDocCorpo, "MAGPER2", num);
        }

        public void CambiaDocCorpoCodart(object codiceArticolo, object codiceVariante, bool impostaAltriDatiArticolo = true, bool impostaDatiContabilitaIndustriale = true, bool impostaDatiDettaglioConai = true)
        {
            Set(RecordsetType.RstDocCorpo, "CODART_MG66", codiceArticolo);
            Set(RecordsetType.RstDocCorpo, "OPZIONE_MG5E", codiceVariante);
            if (impostaAltriDatiArticolo) DatiArticolo(codiceArticolo);
        }

        public void CambiaDocCorpoCodDep(object codiceDeposito, bool impostaDatiContabilitaIndustriale = true)
        {
            Set(RecordsetType.RstDocCorpo, "CODDEP_MG58", codiceDeposito);
        }

        public void CambiaDocCorpoAppalto(object CodiceCIG, object CodiceCUP)
        {
            Set(RecordsetType.RstDocCorpo, "CIG", CodiceCIG);
            Set(RecordsetType.RstDocCorpo, "CUP", CodiceCUP);
        }

        public void CambiaDocCorpoCpMerce(object contoContropartita, bool impostaDatiContabilitaIndustriale = true)
        {
            Set(RecordsetType.RstDocCorpo, "CPMERCE_CG24", contoContropartita);
        }

        public void CambiaDocCorpoMagImp(object num)
        {
            Set(RecordsetType.RstDocCorpo, "MAGIMP", num);
        }

        public void CambiaDocCorpoPesoLordo(object valore)
        {
            Set(RecordsetType.RstDocCorpo, "PESOL", valore);
        }

        public void CambiaDocCorpoPesoNetto(object valore)
        {
            Set(RecordsetType.RstDocCorpo, "PESON", valore);
        }

        public void CambiaDocCorpoPrezzo1Iva(object num, bool flagRicalcolaPrezzo2 = false, bool flagRicalcolaPrezzoCF = false)
        {
            Set(RecordsetType.RstDocCorpo, "PREZZO1IVA", num);
        }

        public void CambiaDocCorpoPrezzo2(object num, bool flagRicalcolaPrezzo1 = false, bool flagRicalcolaPrezzoCF = false)
        {
            Set(RecordsetType.RstDocCorpo, "PREZZO2", num);
        }

        public void CambiaDocCorpoPrezzo2Iva(object num, bool flagRicalcolaPrezzo1 = false, bool flagRicalcolaPrezzoCF = false)
        {
            Set(RecordsetType.RstDocCorpo, "PREZZO2IVA", num);
        }

        public void CambiaDocCorpoPrezzo1(object num, bool flagRicalcolaPrezzo2 = false, bool flagRicalcolaPrezzoCF = false)
        {
            Set(RecordsetType.RstDocCorpo, "PREZZO1", num);
        }

        public void CambiaDocCorpoPrezzoCF(object num, bool flagRicalcolaPrezzo1 = false, bool flagRicalcolaPrezzo2 = false)
        {
            Set(RecordsetType.RstDocCorpo, "PREZZOCF", num);
        }

        public void CambiaDocCorpoPrezzoCFIva(object num, bool flagRicalcolaPrezzo1 = false, bool flagRicalcolaPrezzo2 = false)
        {
            Set(RecordsetType.RstDocCorpo, "PREZZOCFIVA", num);
        }

        public void CambiaDocCorpoPzConf(object num, bool flagRicalcolaQuantita1 = false, bool flagRicalcolaQuantita2 = false, bool flagRicalcolaQuantitaCF = false)
        {
            Set(RecordsetType.RstDocCorpo, "PZCONF", num);
            if (flagRicalcolaQuantita1) QuantitaDaColli();
        }

        public void CambiaDocCorpoQta2(object num, bool flagRicalcolaQuantita1 = false, bool flagRicalcolaQuantitaCF = false)
        {
            Set(RecordsetType.RstDocCorpo, "QTA2", num);
        }

        public void CambiaDocCorpoQtaCF(object num, bool flagRicalcolaQuantita1 = false, bool flagRicalcolaQuantita2 = false)
        {
            Set(RecordsetType.RstDocCorpo, "QTACF", num);
        }

        public void CambiaDocCorpoScImp(object num)
        {
            Set(RecordsetType.RstDocCorpo, "SCIMP", num);
        }

        public void CambiaDocCorpoProgeCommessa(object commessa, object sottoCommessa, bool impostaDatiContabilitaIndustriale = true)
        {
            SetOrAdd(RecordsetType.RstDocCorpoProge, "CODCOMMESSA", commessa);
            SetOrAdd(RecordsetType.RstDocCorpoProge, "CODSCOMMESSA", sottoCommessa);
        }

        public void CambiaDocCorpoProgeDipendente(object dipendente, bool impostaDatiContabilitaIndustriale = true)
        {
            SetOrAdd(RecordsetType.RstDocCorpoProge, "CODDIP_PD06", dipendente);
        }

        public void CambiaDocCorpoProgeNodoRif(object nodoDiRiferimento, bool impostaDatiContabilitaIndustriale = true)
        {
            SetOrAdd(RecordsetType.RstDocCorpoProge, "NODORIF_PD0C", nodoDiRiferimento);
        }

        public void CambiaDocCorpoProgeProgetto(object progetto, object sottoProgetto, bool impostaDatiContabilitaIndustriale = true)
        {
            SetOrAdd(RecordsetType.RstDocCorpoProge, "CODPROGETTO", progetto);
            SetOrAdd(RecordsetType.RstDocCorpoProge, "CODSPROGETTO", sottoProgetto);
        }

        public void CambiaDocCorpoQta1(object num, bool flagRicalcolaPrezzo = true, bool flagRicalcolaQuantita2 = false, bool flagRicalcolaQuantitaCF = false)
        {
            Set(RecordsetType.RstDocCorpo, "QTA1", num);
        }

        public void CambiaDocCorpoScPer1(object num)
        {
            Set(RecordsetType.RstDocCorpo, "SCPER1", num);
        }

        public void CambiaDocCorpoScPer2(object num)
        {
            Set(RecordsetType.RstDocCorpo, "SCPER2", num);
        }

        public void CambiaDocCorpoScPer3(object num)
        {
            Set(RecordsetType.RstDocCorpo, "SCPER3", num);
        }

        public void CambiaDocCorpoScPer4(object num)
        {
            Set(RecordsetType.RstDocCorpo, "SCPER4", num);
        }

        public void CambiaDocCorpoScPer5(object num)
        {
            Set(RecordsetType.RstDocCorpo, "SCPER5", num);
        }

        public void CambiaDocCorpoScPer6(object num)
        {
            Set(RecordsetType.RstDocCorpo, "SCPER6", num);
        }

        public void CambiaDocCorpoStagione(object idStagione)
        {
            Set(RecordsetType.RstDocCorpo, "STAGIONE_MG5T", idStagione);
        }

        public void CambiaDocCorpoVolume(object valore)
        {
            Set(RecordsetType.RstDocCorpo, "VOLUME", valore);
        }

        public void CambiaDocCorpoOrdDataCons(object dataConsegna)
        {
            SetOrAdd(RecordsetType.RstDocCorpoOrd, "DATACONS", dataConsegna);
        }

        public void CambiaDocCorpoOrdDataConsInt(object dataConsegna)
        {
            SetOrAdd(RecordsetType.RstDocCorpoOrd, "DATACONSINT", dataConsegna);
        }

        public void CambiaDocCorpoOrdDataConsOrig(object dataConsegna)
        {
            SetOrAdd(RecordsetType.RstDocCorpoOrd, "DATACONSORIG", dataConsegna);
        }

        public void CambiaDocCorpoRateiDataInizioCompetenza(object dataInizioCompetenza)
        {
            SetOrAdd(RecordsetType.RstDocCorpoRatei, "DADATACOMP", dataInizioCompetenza);
        }

        public void CambiaDocCorpoRateiDataFineCompetenza(object dataFineCompetenza)
        {
            SetOrAdd(RecordsetType.RstDocCorpoRatei, "ADATACOMP", dataFineCompetenza);
        }

        public void CambiaDocTesAgentiAgente(object codiceAgente, bool flagRicalcoloProvvigioni = false, bool ricalcolaContropartite = true)
        {
            SetOrAdd(RecordsetType.RstDocTesAgenti, "IDAGENTE_MG17", IdAgente(codiceAgente));
        }

        public void CambiaDocTestaProgeProgetto(object progetto, object sottoProgetto, bool modificaSuRigheCorpo = false, bool impostaDatiContabilitaIndustriale = true, bool rideterminaContropartita = true)
        {
            SetOrAdd(RecordsetType.RstDocTestaProge, "CODPROGETTO", progetto);
            SetOrAdd(RecordsetType.RstDocTestaProge, "CODSPROGETTO", sottoProgetto);
            if (modificaSuRigheCorpo) SuRigheProgetti("CODPROGETTO", progetto, "CODSPROGETTO", sottoProgetto);
        }

        public void CambiaDocTestaProgeProgettoColl(object progetto, object sottoProgetto, bool modificaSuRigheCorpo = false)
        {
            SetOrAdd(RecordsetType.RstDocTestaProge, "CODPROGCOL", progetto);
            SetOrAdd(RecordsetType.RstDocTestaProge, "CODSPROGCOL", sottoProgetto);
            if (modificaSuRigheCorpo) SuRigheProgetti("CODPROGCOL", progetto, "CODSPROGCOL", sottoProgetto);
        }

        public void CambiaDocTestaProgeNodoRif(object nodoDiRiferimento, bool modificaSuRigheCorpo = false, bool impostaDatiContabilitaIndustriale = true, bool rideterminaContropartita = true)
        {
            SetOrAdd(RecordsetType.RstDocTestaProge, "NODORIF_PD0C", nodoDiRiferimento);
            if (modificaSuRigheCorpo) SuRigheProgetti("NODORIF_PD0C", nodoDiRiferimento);
        }

        public void CambiaDocTestaProgeNodoRifCol(object nodoDiRiferimentoCollegato, bool modificaSuRigheCorpo = false)
        {
            SetOrAdd(RecordsetType.RstDocTestaProge, "NODORIFCOL_PD0C", nodoDiRiferimentoCollegato);
            if (modificaSuRigheCorpo) SuRigheProgetti("NODORIFCOL_PD0C", nodoDiRiferimentoCollegato);
        }

        public void CambiaDocTestaProgeCommessa(object commessa, object sottoCommessa, bool modificaSuRigheCorpo = false, bool impostaDatiContabilitaIndustriale = true)
        {
            SetOrAdd(RecordsetType.RstDocTestaProge, "CODCOMMESSA", commessa);
            SetOrAdd(RecordsetType.RstDocTestaProge, "CODSCOMMESSA", sottoCommessa);
            if (modificaSuRigheCorpo) SuRigheProgetti("CODCOMMESSA", commessa, "CODSCOMMESSA", sottoCommessa);
        }

        public void CambiaDocTestaProgeDipendente(object dipendente, bool modificaSuRigheCorpo = false, bool impostaDatiContabilitaIndustriale = true)
        {
            SetOrAdd(RecordsetType.RstDocTestaProge, "CODDIP_PD06", dipendente);
            if (modificaSuRigheCorpo) SuRigheProgetti("CODDIP_PD06", dipendente);
        }

        public void CambiaDocTestaProgeCausaleMGO(object causaleMGO)
        {
            SetOrAdd(RecordsetType.RstDocTestaProge, "CAUSMGO_MGFO", causaleMGO);
        }

        public void CambiaDocTestataAppalto(object CodiceCIG, object CodiceCUP)
        {
            Set(RecordsetType.RstDocTestata, "CIG", CodiceCIG);
            Set(RecordsetType.RstDocTestata, "CUP", CodiceCUP);
        }

        public void CambiaDocTestataCausMag(object causaleMagazzino)
        {
            Set(RecordsetType.RstDocTestata, "CAUSMAG_MG51", causaleMagazzino);
        }

        public void CambiaDocTestataBanca(object codiceBanca)
        {
            Set(RecordsetType.RstDocTestata, "BANCA_CG12", codiceBanca);
        }

        public void CambiaDocTestataCodCab(object codiceAgenzia)
        {
            Set(RecordsetType.RstDocTestata, "CODCAB_CG13", codiceAgenzia);
        }

        public void CambiaDocTestataValuta(object codiceValuta, bool ricalcoloImportiRiga = false)
        {
            Set(RecordsetType.RstDocTestata, "VALUTA_CG08", codiceValuta);
        }

        public void CambiaDocTestataCambio(object cambio)
        {
            Set(RecordsetType.RstDocTestata, "CAMBIO", cambio);
        }

        public void CambiaDocTestataDataCambio(object dataCambio)
        {
            Set(RecordsetType.RstDocTestata, "DATACAMBIO", dataCambio);
        }

        public void CambiaDocTestataCausalePrest( object causalePrest, bool rideterminaContropartita = true)
        {
            Set(RecordsetType.RstDocTestata, "CAUPREST_CG15", causalePrest);
        }

        public void CambiaDocTestataProgrBanca(object progressivoBanca)
        {
            Set(RecordsetType.RstDocTestata, "PROGR_EF08", progressivoBanca);
        }

        public void CambiaDocTestataStagione(object stagione, bool modificaSuRigheCorpo = false, bool rideterminaContropartita = true)
        {
            Set(RecordsetType.RstDocTestata, "STAGIONE_MG5T", stagione);
            if (modificaSuRigheCorpo) SuRighe("DO30_STAGIONE_MG5T", stagione);
        }

        public void CambiaDocTestataAliva(object codice)
        {
            Set(RecordsetType.RstDocTestata, "CODIVA_CG28", codice);
        }

        public void CambiaDocTestataCIG(object codiceCIG)
        {
            Set(RecordsetType.RstDocTestata, "CIG", codiceCIG);
        }

        public void CambiaDocTestataIndIncl3k(object num)
        {
            Set(RecordsetType.RstDocTestata, "INDINCL3K", num);
        }

        public void CambiaDocTestataSezAutofattura(object sezionale, bool suggerisciNuovoNumero = true)
        {
            Set(RecordsetType.RstDocTestata, "SEZAUTOF", sezionale);
        }

        public void CambiaDocTestataNumAutofattura(object numero)
        {
            Set(RecordsetType.RstDocTestata, "NUMAUTOF", numero);
        }

        public void CambiaDocTestataCliFor(object codiceClienteFornitore, bool impostaDatiTestata = true, bool ricalcolaPrezziRiga = false, bool impostaDatiContabilitaIndustriale = true, bool rideterminaContropartita = true)
        {
            Set(RecordsetType.RstDocTestata, "CLIFOR_CG44", codiceClienteFornitore);
            Set(RecordsetType.RstDocTestata, "DITTACF_CG44", codiceClienteFornitore == null ? null : (object)Ditta);
        }

        public void CambiaDocTestataCliForDest(object destinatario, bool impostaDatiTestata = true)
        {
            Set(RecordsetType.RstDocTestata, "CLIFORDEST", destinatario);
        }

        public void CambiaDocTestataCliForFatt(object cliForPerFatturazione, bool ricalcolaPrezziRiga = false)
        {
            Set(RecordsetType.RstDocTestata, "CLIFORFATT", cliForPerFatturazione);
        }

        public void CambiaDocTestataCodDep(object codiceDeposito, bool impostaDatiContabilitaIndustriale = true, bool rideterminaContropartita = true)
        {
            Set(RecordsetType.RstDocTestata, "CODDEP", codiceDeposito);
        }

        public void CambiaDocTestataCodDepCol(object codiceDeposito)
        {
            Set(RecordsetType.RstDocTestata, "CODDEPCOL", codiceDeposito);
        }

        public void CambiaDocTestataCodPag(object codicePagamento, bool rideterminaContropartita = true)
        {
            Set(RecordsetType.RstDocTestata, "CODPAG_CG62", codicePagamento);
        }

        public void CambiaDocTestataCUP(object codiceCUP)
        {
            Set(RecordsetType.RstDocTestata, "CUP", codiceCUP);
        }

        public void CambiaDocTestataDataDoc(object dataDocumento)
        {
            Set(RecordsetType.RstDocTestata, "DATADOC", dataDocumento);
            if (dataDocumento is DateTime) Set(RecordsetType.RstDocTestata, "ANNODOC", ((DateTime)dataDocumento).Year);
        }

        public void CambiaDocTestataDataReg(object dataRegistrazione)
        {
            Set(RecordsetType.RstDocTestata, "DATAREG", dataRegistrazione);
        }

        public void CambiaDocTestataIdAgente(object idAgente, bool flagRicalcoloProvvigioni = false, bool ricalcolaContropartite = true)
        {
            SetOrAdd(RecordsetType.RstDocTesAgenti, "IDAGENTE_MG17", idAgente);
        }

        public void CambiaDocTestataNumDoc(object numeroDocumento)
        {
            Set(RecordsetType.RstDocTestata, "NUMDOC", numeroDocumento);
        }

        public void CambiaDocTestataSede(object codiceSede, bool modificaSuRigheCorpo = false)
        {
            Set(RecordsetType.RstDocTestata, "CODSEDE_CG31", codiceSede);
            if (modificaSuRigheCorpo) SuRighe("DO30_CODSEDE_CG31", codiceSede);
        }

        public void CambiaDocTestataSezDoc(string sezionaleDocumento, bool suggerisciNuovoNumero = true, string sezionaleDocumentoPrecedente = "", bool ripristinaVecchioNumero = true, bool rideterminaContropartita = true)
        {
            Set(RecordsetType.RstDocTestata, "SEZDOC", sezionaleDocumento);
            if (suggerisciNuovoNumero) Set(RecordsetType.RstDocTestata, "NUMDOC", 0);
        }

        public void CambiaDocTestataUfficioPA(string codUfficioPa, object codiceAnagraficaGenerale)
        {
            Set(RecordsetType.RstDocTestata, "UFFICIOPA_CG1M", codUfficioPa);
            Set(RecordsetType.RstDocTestata, "ANAGBL_CG16", codiceAnagraficaGenerale);
        }

        public void CambiaDocTestataFlgDocBis(short flagDocumentoBis)
        {
            Set(RecordsetType.RstDocTestata, "FLGDOCBIS", flagDocumentoBis);
        }

        public void CambiaDocTestataNumDocOrig(string numeroDocumentoOrigine)
        {
            Set(RecordsetType.RstDocTestata, "NUMDOCORIG", numeroDocumentoOrigine);
        }

        public void CambiaDocTestataRiferAmmPA(string codRiferAmmPA, string codUfficioPA)
        {
            Set(RecordsetType.RstDocTestata, "RIFERAMMPA_CG1N", codRiferAmmPA);
            Set(RecordsetType.RstDocTestata, "UFFICIOPA_CG1M", codUfficioPA);
        }

        public bool CambiaDocTestataFlgEvasVal(object flagEvasVal, bool cambiaRigheCorpo)
        {
            Set(RecordsetType.RstDocTestata, "FLGEVASVAL", flagEvasVal);
            if (cambiaRigheCorpo) SuRighe("DO30_FLGEVASVAL", flagEvasVal);
            return true;
        }

        public void CambiaDocTotaliAbbuono(object abbuono, bool ricalcolaScadenze = true)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "ABBUONO", abbuono);
            RicalcolaTotaliDaRigheCorpo();
        }

        public void CambiaDocTotaliAbbuonoVal(object abbuono, bool ricalcolaScadenze = true)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "ABBUONO_VAL", abbuono);
        }

        public void CambiaDocTotaliAcconto(object acconto, bool ricalcolaScadenze = true)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "ACCONTO", acconto);
            RicalcolaTotaliDaRigheCorpo();
        }

        public void CambiaDocTotaliAccontoVal(object acconto, bool ricalcolaScadenze = true)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "ACCONTO_VAL", acconto);
        }

        public void CambiaDocTotaliScImpCassa(object scontoImportoCassa)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "SCIMPCASSA", scontoImportoCassa);
        }

        public void CambiaDocTotaliScImpCassaVal(object scontoImportoCassa)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "SCIMPCASSA_VAL", scontoImportoCassa);
        }

        public void CambiaDocTotaliScImpMerce(object scontoImportoMerce)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "SCIMPMERCE", scontoImportoMerce);
            RicalcolaTotaliDaRigheCorpo();
        }

        public void CambiaDocTotaliScImpArt26(object scontoImportoMerce2)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "SCIMPART26", scontoImportoMerce2);
        }

        public void CambiaDocTotaliscPercArt26(object scontoPercArt26, bool ricalcolaImportiProvvigioni = false)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "SCPERCART26", scontoPercArt26);
        }

        public void CambiaDocTotaliScImpMerceVal(object scontoImportoMerce)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "SCIMPMERCE_VAL", scontoImportoMerce);
        }

        public void CambiaDocTotaliScImpArt26Val(object scontoImportoMerce2Val)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "SCIMPART26_VAL", scontoImportoMerce2Val);
        }

        public void CambiaDocTotaliScPerCassa1(object scontoPercentualeCassa1)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "SCPERCASSA1", scontoPercentualeCassa1);
        }

        public void CambiaDocTotaliScPerCassa2(object scontoPercentualeCassa2)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "SCPERCASSA2", scontoPercentualeCassa2);
        }

        public void CambiaDocTotaliScPerMerce1(object scontoPercentualeMerce1, bool ricalcolaImportiProvvigioni = false)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "SCPERMERCE1", scontoPercentualeMerce1);
            RicalcolaTotaliDaRigheCorpo();
        }

        public void CambiaDocTotaliScPerMerce2(object scontoPercentualeMerce2, bool ricalcolaImportiProvvigioni = false)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "SCPERMERCE2", scontoPercentualeMerce2);
            RicalcolaTotaliDaRigheCorpo();
        }

        public void CambiaDocTotaliScPerMerce3(object scontoPercentualeMerce3, bool ricalcolaImportiProvvigioni = false)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "SCPERMERCE3", scontoPercentualeMerce3);
            RicalcolaTotaliDaRigheCorpo();
        }

        public void CambiaDocTotaliImpEnasAge(object importoEnasarcoAgente)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "IMPENASAGE", importoEnasarcoAgente);
        }

        public void CambiaDocTotaliImpEnasAgeVal(object importoEnasarcoAgenteVal)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "IMPENASAGE_VAL", importoEnasarcoAgenteVal);
        }

        public void CambiaDocTotaliImpEnasAzie(object importoEnasarcoAzienda)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "IMPENASAZIE", importoEnasarcoAzienda);
        }

        public void CambiaDocTotaliImpEnasAzieVal(object importoEnasarcoAziendaVal)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "IMPENASAZIE_VAL", importoEnasarcoAziendaVal);
        }

        public void CambiaDocTotaliImpAltreRit(object importoAltreRitenute)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "IMPALTRERIT", importoAltreRitenute);
        }

        public void CambiaDocTotaliImpAltreRitVal(object importoAltreRitenuteVal)
        {
            SetOrAdd(RecordsetType.RstDocTotali, "IMPALTRERIT_VAL", importoAltreRitenuteVal);
        }

        public void CambiaDocTesOrdDataCons(object dataConsegna, bool modificaSuRigheCorpo = false)
        {
            SetOrAdd(RecordsetType.RstDocTesOrd, "DATACONS", dataConsegna);
            if (modificaSuRigheCorpo) SuRigheOrdine("DO31_DATACONS", dataConsegna);
        }

        public void CambiaDocTesOrdDataConsInt(object dataConsegna, bool modificaSuRigheCorpo = false)
        {
            SetOrAdd(RecordsetType.RstDocTesOrd, "DATACONSINT", dataConsegna);
            if (modificaSuRigheCorpo) SuRigheOrdine("DO31_DATACONSINT", dataConsegna);
        }

        public void CambiaDocTesOrdDataConsOrig(object dataConsegna, bool modificaSuRigheCorpo = false)
        {
            SetOrAdd(RecordsetType.RstDocTesOrd, "DATACONSORIG", dataConsegna);
            if (modificaSuRigheCorpo) SuRigheOrdine("DO31_DATACONSORIG", dataConsegna);
        }

        public void CambiaDocTestataFlgCliFat(object flagCliFat)
        {
            Set(RecordsetType.RstDocTestata, "FLGCLIFAT", flagCliFat);
        }

        public void CambiaDocTestataFlgDatiClFat(object flagDatiClFat)
        {
            Set(RecordsetType.RstDocTestata, "FLGDATICLFAT", flagDatiClFat);
        }

        public void CambiaDocTestataFlgPartBis(object flagPartitaBis)
        {
            Set(RecordsetType.RstDocTestata, "FLGPARTBIS", flagPartitaBis);
        }

        public void CambiaDocTestataFlgSpBolli(object flagSpeseBolli)
        {
            Set(RecordsetType.RstDocTestata, "FLGSPBOLLI", flagSpeseBolli);
        }

        public void CambiaDocTestataFlgSpincas(object flagSpeseIncasso)
        {
            Set(RecordsetType.RstDocTestata, "FLGSPINCAS", flagSpeseIncasso);
        }

        public void CambiaDocTestataDivisione(object idDivisione, bool modificaSuRigheCorpo = false, bool rideterminaContropartita = true)
        {
            Set(RecordsetType.RstDocTestata, "ID_CO1A", idDivisione);
            if (modificaSuRigheCorpo) SuRighe("DO30_ID_CO1A", idDivisione);
        }

        public void CambiaDocTestataCCPassivo(object idContoCorrente)
        {
            Set(RecordsetType.RstDocTestata, "ID_MG35", idContoCorrente);
        }

        public void CambiaDocTestataSezPart(object sezionalePartita)
        {
            Set(RecordsetType.RstDocTestata, "SEZPART", sezionalePartita);
        }

        public void CambiaDocTestataNumPart(object numeroPartita)
        {
            Set(RecordsetType.RstDocTestata, "NUMPART", numeroPartita);
        }

        public void CambiaDocTestataPercentualeProvvigioni(object percentualeProvvigioni, bool flagRicalcoloProvvigioni = true)
        {
            SetOrAdd(RecordsetType.RstDocTesAgenti, "PERPROV", percentualeProvvigioni);
        }

        public void CambiaDocTestaRateiDataInizioCompetenza(object dataInizioCompetenza)
        {
            SetOrAdd(RecordsetType.RstDocTestaRatei, "DADATACOMP", dataInizioCompetenza);
        }

        public void CambiaDocTestaRateiDataFineCompetenza(object dataFineCompetenza)
        {
            SetOrAdd(RecordsetType.RstDocTestaRatei, "ADATACOMP", dataFineCompetenza);
        }

        public void CambiaDocTestaRateiDataCompetenzaIVAManuale(object dataCompetenza)
        {
            SetOrAdd(RecordsetType.RstDocTestaRatei, "DATACOMPIVAMAN", dataCompetenza);
        }

        public void CambiaDocDatiAccAspetto(object aspetto, bool ricalcolaPrezziRiga = false)
        {
            SetOrAdd(RecordsetType.RstDocDatiAcc, "CODASPETTO_MG99", aspetto);
        }

        public void CambiaDocDatiAccCausaleTrasporto(object causaleTrasporto, bool ricalcolaPrezziRiga = false)
        {
            SetOrAdd(RecordsetType.RstDocDatiAcc, "CODCAUTRASP_MG13", causaleTrasporto);
        }

        public void CambiaDocDatiAccImballo(object imballo, bool ricalcolaPrezziRiga = false)
        {
            SetOrAdd(RecordsetType.RstDocDatiAcc, "CODIMBALLO_MG95", imballo);
        }

        public void CambiaDocDatiAccPorto(object porto, bool ricalcolaPrezziRiga = false)
        {
            SetOrAdd(RecordsetType.RstDocDatiAcc, "CODPORTO_MG91", porto);
        }

        public void CambiaDocDatiAccTipoSpedizione(object tipoSpedizione, bool ricalcolaPrezziRiga = false)
        {
            SetOrAdd(RecordsetType.RstDocDatiAcc, "CODTIPOSPED_MG93", tipoSpedizione);
        }

        public void CambiaDocDatiAccTotalePesoNetto(object totalePesoNetto)
        {
            SetOrAdd(RecordsetType.RstDocDatiAcc, "PESONETTO", totalePesoNetto);
        }

        public void CambiaDocDatiAccTotalePesoLordo(object totalePesoLordo)
        {
            SetOrAdd(RecordsetType.RstDocDatiAcc, "PESOLORDO", totalePesoLordo);
        }

        public void CambiaDocDatiAccTotaleColli(object totaleColli)
        {
            SetOrAdd(RecordsetType.RstDocDatiAcc, "TOTCOLLI", totaleColli);
        }

        public void CambiaDocDatiAccTotaleVolume(object totaleVolume)
        {
            SetOrAdd(RecordsetType.RstDocDatiAcc, "VOLUME", totaleVolume);
        }

        public void CambiaDocDatiAccVettore1(object vettore1)
        {
            SetOrAdd(RecordsetType.RstDocDatiAcc, "VETTORE1_MG14", vettore1);
        }

        public void CambiaDocDatiAccVettore2(object vettore2, bool ricalcolaPrezziRiga = false)
        {
            SetOrAdd(RecordsetType.RstDocDatiAcc, "VETTORE2_MG14", vettore2);
        }

        public void DeleteDocCorpoRif()
        {
            DeleteCurrent(RecordsetType.RstDocCorpoRif);
        }

        public void DeleteDocCorpoLot()
        {
            DeleteCurrent(RecordsetType.RstDocCorpoLot);
        }

        public void OpenDocTotali(string strAppendToWhere)
        {
            Open(RecordsetType.RstDocTotali, strAppendToWhere);
        }

        public void OpenDocTesOrd(string strAppendToWhere)
        {
            Open(RecordsetType.RstDocTesOrd, strAppendToWhere);
        }

        public void OpenDocCorpo(string strAppendToWhere)
        {
            Open(RecordsetType.RstDocCorpo, strAppendToWhere);
        }

        public void UpdateDocCorpoCoin()
        {
            // The record is committed in the recordset; the document is written by UpdateDocTestata.
        }

        public void UpdateDocCorpoPers()
        {
            // The record is committed in the recordset; the document is written by UpdateDocTestata.
        }

        public void UpdateDocCorpoProge()
        {
            // The record is committed in the recordset; the document is written by UpdateDocTestata.
        }

        public void UpdateDocCorpoLot()
        {
            // The record is committed in the recordset; the document is written by UpdateDocTestata.
        }

        public void UpdateDocTestaPers()
        {
            // The record is committed in the recordset; the document is written by UpdateDocTestata.
        }

        public void UpdateDocTotali()
        {
            RicalcolaTotaliDaRigheCorpo();
        }

        public void UpdateDocTesOrd()
        {
            // The record is committed in the recordset; the document is written by UpdateDocTestata.
        }

        public void DeleteDocTestaRif()
        {
            DeleteCurrent(RecordsetType.RstDocTestaRif);
        }

        public void UpdateDocTestaRif()
        {
            // The record is committed in the recordset; the document is written by UpdateDocTestata.
        }
    }
}
