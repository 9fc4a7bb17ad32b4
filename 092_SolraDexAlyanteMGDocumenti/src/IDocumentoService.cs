/*
 * Declares the contract for a disposable service that edits one document held as a set of
 * recordsets. Its AddNew, Cambia, Delete, Open, Update and Modify methods carry suffixes that
 * match RecordsetType names such as DocCorpo, DocTestata and DocTotali. The generic accessors near
 * the end take a RecordsetType value and so can reach any recordset by name. Field values are
 * typed object, and optional bool flags pick what else each call recalculates. Defaults differ
 * between otherwise similar methods, so check each signature before relying on an omitted
 * argument.
 */
namespace SolraDex.Alyante.MG_Documenti
{
    using SolraDex.AlyCE.Biz;
    using System;

    /// <summary>
    /// CLSCompliant(false) exempts the interface from CLS compliance checks, so languages limited
    /// to the CLS are not assured of being able to use every member.
    /// </summary>
    [CLSCompliant(false)]
    public interface IDocumentoService : IServiceActivation,
        IDisposable
    {
        #region Metodi su recordset

        /// <summary>
        /// Of the AddNew methods, only this one takes row positions; omitting them passes 0 for
        /// both progRiga and progVisuaSta. Like AddNewDocTestata, a bare call passes true for
        /// addNewChilds.
        /// </summary>
        void AddNewDocCorpo(bool alreadyAddNew = false, int progRiga = 0, int progVisuaSta = 0, bool addNewChilds = true);
        /// <summary>
        /// proponiConti is the only extra flag among the single-recordset AddNew methods, and it
        /// defaults to false.
        /// </summary>
        void AddNewDocCorpoCoin(bool alreadyAddNew = false, bool proponiConti = false);        
        /// <summary>
        /// Every AddNew method takes alreadyAddNew with a default of false, so a caller sets it
        /// only by passing true explicitly.
        /// </summary>
        void AddNewDocDatiAcc(bool alreadyAddNew = false);
        void AddNewDocTesAgenti(bool alreadyAddNew = false);
        void AddNewDocTesOrd(bool alreadyAddNew = false);
        void AddNewDocTestaCoin(bool alreadyAddNew = false);
        void AddNewDocTestaPers(bool alreadyAddNew = false);
        void AddNewDocTestaEst(bool alreadyAddNew = false);
        void AddNewDocTestaProge(bool alreadyAddNew = false);
        void AddNewDocTestaRatei(bool alreadyAddNew = false);
        void AddNewDocTestaProv(bool alreadyAddNew = false);
        void AddNewDocTestaRif(bool alreadyAddNew = false);
        /// <summary>
        /// A bare call passes false for alreadyAddNew and true for both addNewChilds and
        /// suggerisciNumeroDocumento.
        /// </summary>
        void AddNewDocTestata(bool alreadyAddNew = false, bool addNewChilds = true, bool suggerisciNumeroDocumento = true);
        void AddNewDocTotali(bool alreadyAddNew = false);
        void AddNewDocCorpoLot(bool alreadyAddNew = false);
        void AddNewDocCorpoPers(bool alreadyAddNew = false);
        /// <summary>
        /// Because the second Obsolete argument is false, calls still compile and only raise a
        /// warning that points to AddNewDocCorpo.
        /// </summary>
        [Obsolete("Metodo deprecato, utilizzare AddNewDocCorpo.", false)]
        void AddNewDocCorpoProge(bool alreadyAddNew = false);
        [Obsolete("Metodo deprecato, utilizzare AddNewDocCorpo.", false)]
        void AddNewDocCorpoEst(bool alreadyAddNew = false);
        void AddNewDocCorpoOrd(bool alreadyAddNew = false);
        void AddNewDocCorpoRif(bool alreadyAddNew = false);
        void AddNewDocCorpoRatei(bool alreadyAddNew = false);

        void ResetAgentiTestata();
        void ResetTestataPersonalizzata();
        void ResetTestataEstesa();
        void ResetRigaPersonalizzata();
        void ResetRigaEstesa();

        #endregion

        #region Metodi pubblici campi corpo

        /// <summary>
        /// Values are typed object throughout the Cambia methods, so the compiler checks no value
        /// types; any mismatch can only surface at run time inside the implementation.
        /// </summary>
        void CambiaDocCorpoAliva(object codice);
        void CambiaDocCorpoAlivaEffettiva(object codice);
        void CambiaDocCorpoIvaRidotta(object codice);
        void CambiaDocCorpoCIG(object codiceCIG);
        void CambiaDocCorpoCUP(object codiceCUP);
        void CambiaDocCorpoDescrizioniArticolo(object fvarDescrizione, object fvarDescrizioneEstesa);
        void CambiaDocCorpoCodiceArticoloCliente(object fvarCodiceArticoloCliente);
        void CambiaDocCorpoCodiceArticoloFornitore(object fvarCodiceArticoloFornitore);
        void CambiaDocCorpoFase(object codice);
        void CambiaDocCorpoCodPag(object codicePagamento);
        void CambiaDocCorpoSede(object codiceSede);
        /// <summary>
        /// impostaDatiContabilitaIndustriale defaults to true here and on every other method in
        /// this interface that declares it.
        /// </summary>
        void CambiaDocCorpoCodSpesa(object codiceSpesa, bool impostaDatiContabilitaIndustriale = true);
        void CambiaDocCorpoTestoFix(object codice);
        /// <summary>
        /// Colli and PzConf each take three flags, one for each quantity that has its own setter
        /// (Qta1, Qta2, QtaCF). All three default to false.
        /// </summary>
        void CambiaDocCorpoColli(object num, bool flagRicalcolaQuantita1 = false, bool flagRicalcolaQuantita2 = false, bool flagRicalcolaQuantitaCF = false);
        void CambiaDocCorpoCostoTot(object costoTot);
        void CambiaDocCorpoCostoTotVal(object costoTot);
        void CambiaDocCorpoFlgContribPrev(object flagContribPrev);
        /// <summary>
        /// This and CambiaDocTestataFlgEvasVal are the only Cambia methods that return a value, a
        /// bool, rather than void.
        /// </summary>
        bool CambiaDocCorpoFlgEvasVal(object flagEvasVal);
        void CambiaDocCorpoDivisione(object idDivisione);
        void CambiaDocCorpoIDConfBase(object fvarIDConfBase);
        void CambiaDocCorpoIndAliqTipo(object num);
        void CambiaDocCorpoIndTipoOmag(object num);
        void CambiaDocCorpoIndTipoRiga(object num);
        void CambiaDocCorpoMagPer1(object num);
        void CambiaDocCorpoMagPer2(object num);
        /// <summary>
        /// Article code and variant are passed together. A bare call passes true for all three of
        /// the impostaAltriDatiArticolo, impostaDatiContabilitaIndustriale and
        /// impostaDatiDettaglioConai flags.
        /// </summary>
        void CambiaDocCorpoCodart(object codiceArticolo, object codiceVariante, bool impostaAltriDatiArticolo = true, bool impostaDatiContabilitaIndustriale = true, bool impostaDatiDettaglioConai = true);
        void CambiaDocCorpoCodDep(object codiceDeposito, bool impostaDatiContabilitaIndustriale = true);
        void CambiaDocCorpoAppalto(object CodiceCIG, object CodiceCUP);
        void CambiaDocCorpoCpMerce(object contoContropartita, bool impostaDatiContabilitaIndustriale = true);
        void CambiaDocCorpoMagImp(object num);
        void CambiaDocCorpoPesoLordo(object valore);
        void CambiaDocCorpoPesoNetto(object valore);
        /// <summary>
        /// Each of the six price setters takes flags for the other two of Prezzo1, Prezzo2 and
        /// PrezzoCF, and both default to false. For example, CambiaDocCorpoPrezzo2(x, true) passes
        /// true only for flagRicalcolaPrezzo1 and false for flagRicalcolaPrezzoCF.
        /// </summary>
        void CambiaDocCorpoPrezzo1Iva(object num, bool flagRicalcolaPrezzo2 = false, bool flagRicalcolaPrezzoCF = false);
        void CambiaDocCorpoPrezzo2(object num, bool flagRicalcolaPrezzo1 = false, bool flagRicalcolaPrezzoCF = false);
        void CambiaDocCorpoPrezzo2Iva(object num, bool flagRicalcolaPrezzo1 = false, bool flagRicalcolaPrezzoCF = false);
        void CambiaDocCorpoPrezzo1(object num, bool flagRicalcolaPrezzo2 = false, bool flagRicalcolaPrezzoCF = false);
        void CambiaDocCorpoPrezzoCF(object num, bool flagRicalcolaPrezzo1 = false, bool flagRicalcolaPrezzo2 = false);
        void CambiaDocCorpoPrezzoCFIva(object num, bool flagRicalcolaPrezzo1 = false, bool flagRicalcolaPrezzo2 = false);
        void CambiaDocCorpoPzConf(object num, bool flagRicalcolaQuantita1 = false, bool flagRicalcolaQuantita2 = false, bool flagRicalcolaQuantitaCF = false);
        /// <summary>
        /// Qta2 and QtaCF each take flags only for the other two quantities, and both default to
        /// false.
        /// </summary>
        void CambiaDocCorpoQta2(object num, bool flagRicalcolaQuantita1 = false, bool flagRicalcolaQuantitaCF = false);
        void CambiaDocCorpoQtaCF(object num, bool flagRicalcolaQuantita1 = false, bool flagRicalcolaQuantita2 = false);
        void CambiaDocCorpoScImp(object num);

        /// <summary>Da chiamare solo quando il documento è contabilità esterna.</summary>
        void CambiaDocCorpoProgeCommessa(object commessa, object sottoCommessa, bool impostaDatiContabilitaIndustriale = true);
        /// <summary>Da chiamare solo quando il documento è contabilità esterna.</summary>
        void CambiaDocCorpoProgeDipendente(object dipendente, bool impostaDatiContabilitaIndustriale = true);
        /// <summary>Da chiamare solo quando il documento è contabilità esterna.</summary>
        void CambiaDocCorpoProgeNodoRif(object nodoDiRiferimento, bool impostaDatiContabilitaIndustriale = true);
        /// <summary>Da chiamare solo quando il documento è contabilità esterna.</summary>
        void CambiaDocCorpoProgeProgetto(object progetto, object sottoProgetto, bool impostaDatiContabilitaIndustriale = true);

        /// <summary>
        /// Unlike the other price and quantity flags, flagRicalcolaPrezzo defaults to true.
        /// CambiaDocCorpoQta1(n) therefore passes true for it and false for both quantity flags.
        /// </summary>
        void CambiaDocCorpoQta1(object num, bool flagRicalcolaPrezzo = true, bool flagRicalcolaQuantita2 = false, bool flagRicalcolaQuantitaCF = false);
        void CambiaDocCorpoScPer1(object num);
        void CambiaDocCorpoScPer2(object num);
        void CambiaDocCorpoScPer3(object num);
        void CambiaDocCorpoScPer4(object num);
        void CambiaDocCorpoScPer5(object num);
        void CambiaDocCorpoScPer6(object num);
        void CambiaDocCorpoStagione(object idStagione);
        void CambiaDocCorpoVolume(object valore);
        void CambiaDocCorpoOrdDataCons(object dataConsegna);
        void CambiaDocCorpoOrdDataConsInt(object dataConsegna);
        void CambiaDocCorpoOrdDataConsOrig(object dataConsegna);
        void CambiaDocCorpoRateiDataInizioCompetenza(object dataInizioCompetenza);
        void CambiaDocCorpoRateiDataFineCompetenza(object dataFineCompetenza);

        #endregion

        #region Metodi pubblici campi testata

        /// <summary>
        /// This method and CambiaDocTestataIdAgente share the same flags and defaults
        /// (flagRicalcoloProvvigioni false, ricalcolaContropartite true). One takes a code and the
        /// other an ID, the two value kinds that IDocumentoTestataAgentiService's signatures map
        /// between.
        /// </summary>
        void CambiaDocTesAgentiAgente(object codiceAgente, bool flagRicalcoloProvvigioni = false, bool ricalcolaContropartite = true);

        /// <summary>
        /// A bare call passes false for modificaSuRigheCorpo and true for the other two flags. The
        /// Coll variant takes only modificaSuRigheCorpo, and the Commessa and Dipendente setters
        /// have no rideterminaContropartita.
        /// </summary>
        void CambiaDocTestaProgeProgetto(object progetto, object sottoProgetto, bool modificaSuRigheCorpo = false, bool impostaDatiContabilitaIndustriale = true, bool rideterminaContropartita = true);
        void CambiaDocTestaProgeProgettoColl(object progetto, object sottoProgetto, bool modificaSuRigheCorpo = false);
        void CambiaDocTestaProgeNodoRif(object nodoDiRiferimento, bool modificaSuRigheCorpo = false, bool impostaDatiContabilitaIndustriale = true, bool rideterminaContropartita = true);
        void CambiaDocTestaProgeNodoRifCol(object nodoDiRiferimentoCollegato, bool modificaSuRigheCorpo = false);
        void CambiaDocTestaProgeCommessa(object commessa, object sottoCommessa, bool modificaSuRigheCorpo = false, bool impostaDatiContabilitaIndustriale = true);
        void CambiaDocTestaProgeDipendente(object dipendente, bool modificaSuRigheCorpo = false, bool impostaDatiContabilitaIndustriale = true);

        void CambiaDocTestaProgeCausaleMGO(object causaleMGO);

        void CambiaDocTestataAppalto(object CodiceCIG, object CodiceCUP);
        void CambiaDocTestataCausMag(object causaleMagazzino);
        void CambiaDocTestataBanca(object codiceBanca);
        void CambiaDocTestataCodCab(object codiceAgenzia);
        /// <summary>
        /// ricalcoloImportiRiga defaults to false, so changing the currency with one argument
        /// passes false for it.
        /// </summary>
        void CambiaDocTestataValuta(object codiceValuta, bool ricalcoloImportiRiga = false);
        void CambiaDocTestataCambio(object cambio);
        void CambiaDocTestataDataCambio(object dataCambio);
        void CambiaDocTestataCausalePrest( object causalePrest, bool rideterminaContropartita = true);
        void CambiaDocTestataProgrBanca(object progressivoBanca);
        void CambiaDocTestataStagione(object stagione, bool modificaSuRigheCorpo = false, bool rideterminaContropartita = true);

        void CambiaDocTestataAliva(object codice);
        void CambiaDocTestataCIG(object codiceCIG);
        void CambiaDocTestataIndIncl3k(object num);
        /// <summary>
        /// suggerisciNuovoNumero defaults to true here, as it does on CambiaDocTestataSezDoc.
        /// </summary>
        void CambiaDocTestataSezAutofattura(object sezionale, bool suggerisciNuovoNumero = true);
        void CambiaDocTestataNumAutofattura(object numero);
        /// <summary>
        /// A one-argument call passes true, false, true, true for impostaDatiTestata,
        /// ricalcolaPrezziRiga, impostaDatiContabilitaIndustriale and rideterminaContropartita. Row
        /// price recalculation must therefore be requested explicitly.
        /// </summary>
        void CambiaDocTestataCliFor(object codiceClienteFornitore, bool impostaDatiTestata = true, bool ricalcolaPrezziRiga = false, bool impostaDatiContabilitaIndustriale = true, bool rideterminaContropartita = true);
        void CambiaDocTestataCliForDest(object destinatario, bool impostaDatiTestata = true);
        /// <summary>
        /// Only ricalcolaPrezziRiga is optional here, and it defaults to false.
        /// </summary>
        void CambiaDocTestataCliForFatt(object cliForPerFatturazione, bool ricalcolaPrezziRiga = false);
        void CambiaDocTestataCodDep(object codiceDeposito, bool impostaDatiContabilitaIndustriale = true, bool rideterminaContropartita = true);
        void CambiaDocTestataCodDepCol(object codiceDeposito);
        void CambiaDocTestataCodPag(object codicePagamento, bool rideterminaContropartita = true);
        void CambiaDocTestataCUP(object codiceCUP);
        void CambiaDocTestataDataDoc(object dataDocumento);
        void CambiaDocTestataDataReg(object dataRegistrazione);
        void CambiaDocTestataIdAgente(object idAgente, bool flagRicalcoloProvvigioni = false, bool ricalcolaContropartite = true);

        /// <summary>Da chiamare solo quando ci troviamo in modifica</summary>
        void CambiaDocTestataNumDoc(object numeroDocumento);
        void CambiaDocTestataSede(object codiceSede, bool modificaSuRigheCorpo = false);

        /// <summary> Da chiamare solo quando ci troviamo in inserimento</summary>
        void CambiaDocTestataSezDoc(string sezionaleDocumento, bool suggerisciNuovoNumero = true, string sezionaleDocumentoPrecedente = "", bool ripristinaVecchioNumero = true, bool rideterminaContropartita = true);
        /// <summary> Da chiamare solo quando ci troviamo in modifica</summary>
        void CambiaDocTestataUfficioPA(string codUfficioPa, object codiceAnagraficaGenerale);
        /// <summary>
        /// Unlike most setters, this one takes a typed short. UfficioPA, NumDocOrig and RiferAmmPA
        /// nearby likewise take strings.
        /// </summary>
        void CambiaDocTestataFlgDocBis(short flagDocumentoBis);

        void CambiaDocTestataNumDocOrig(string numeroDocumentoOrigine);
        void CambiaDocTestataRiferAmmPA(string codRiferAmmPA, string codUfficioPA);

        /// <summary>
        /// Metodo ritornato digitabile visto che non viene più passato direttamente il valore bensì la descrizione.
        /// </summary>
        bool CambiaDocTestataFlgEvasVal(object flagEvasVal, bool cambiaRigheCorpo);
        #endregion

        #region Metodi campo totali

        /// <summary>
        /// Only the Abbuono and Acconto setters, in both their plain and Val forms, take
        /// ricalcolaScadenze, and it defaults to true. The other totals setters take no such flag.
        /// </summary>
        void CambiaDocTotaliAbbuono(object abbuono, bool ricalcolaScadenze = true);
        void CambiaDocTotaliAbbuonoVal(object abbuono, bool ricalcolaScadenze = true);
        void CambiaDocTotaliAcconto(object acconto, bool ricalcolaScadenze = true);
        void CambiaDocTotaliAccontoVal(object acconto, bool ricalcolaScadenze = true);

        void CambiaDocTotaliScImpCassa(object scontoImportoCassa);
        void CambiaDocTotaliScImpCassaVal(object scontoImportoCassa);
        void CambiaDocTotaliScImpMerce(object scontoImportoMerce);
        void CambiaDocTotaliScImpArt26(object scontoImportoMerce2);
        /// <summary>
        /// As on ScPerMerce1 to 3, ricalcolaImportiProvvigioni defaults to false. The lower-case
        /// "sc" in this name must be matched exactly when calling it.
        /// </summary>
        void CambiaDocTotaliscPercArt26(object scontoPercArt26, bool ricalcolaImportiProvvigioni = false);
        void CambiaDocTotaliScImpMerceVal(object scontoImportoMerce);
        void CambiaDocTotaliScImpArt26Val(object scontoImportoMerce2Val);
        void CambiaDocTotaliScPerCassa1(object scontoPercentualeCassa1);
        void CambiaDocTotaliScPerCassa2(object scontoPercentualeCassa2);
        void CambiaDocTotaliScPerMerce1(object scontoPercentualeMerce1, bool ricalcolaImportiProvvigioni = false);
        void CambiaDocTotaliScPerMerce2(object scontoPercentualeMerce2, bool ricalcolaImportiProvvigioni = false);
        void CambiaDocTotaliScPerMerce3(object scontoPercentualeMerce3, bool ricalcolaImportiProvvigioni = false);
        void CambiaDocTotaliImpEnasAge(object importoEnasarcoAgente);
        void CambiaDocTotaliImpEnasAgeVal(object importoEnasarcoAgenteVal);
        void CambiaDocTotaliImpEnasAzie(object importoEnasarcoAzienda);
        void CambiaDocTotaliImpEnasAzieVal(object importoEnasarcoAziendaVal);

        void CambiaDocTotaliImpAltreRit(object importoAltreRitenute);
        void CambiaDocTotaliImpAltreRitVal(object importoAltreRitenuteVal);

        /// <summary>
        /// These header order dates take modificaSuRigheCorpo, which defaults to false. Their body
        /// counterparts CambiaDocCorpoOrdDataCons and the related setters take only the date.
        /// </summary>
        void CambiaDocTesOrdDataCons(object dataConsegna, bool modificaSuRigheCorpo = false);
        void CambiaDocTesOrdDataConsInt(object dataConsegna, bool modificaSuRigheCorpo = false);
        void CambiaDocTesOrdDataConsOrig(object dataConsegna, bool modificaSuRigheCorpo = false);

        void CambiaDocTestataFlgCliFat(object flagCliFat);
        void CambiaDocTestataFlgDatiClFat(object flagDatiClFat);
        void CambiaDocTestataFlgPartBis(object flagPartitaBis);
        void CambiaDocTestataFlgSpBolli(object flagSpeseBolli);
        void CambiaDocTestataFlgSpincas(object flagSpeseIncasso);
        void CambiaDocTestataDivisione(object idDivisione, bool modificaSuRigheCorpo = false, bool rideterminaContropartita = true);
        void CambiaDocTestataCCPassivo(object idContoCorrente);
        void CambiaDocTestataSezPart(object sezionalePartita);
        void CambiaDocTestataNumPart(object numeroPartita);

        /// <summary>
        /// Here flagRicalcoloProvvigioni defaults to true, whereas on the agent setters the same
        /// flag defaults to false.
        /// </summary>
        void CambiaDocTestataPercentualeProvvigioni(object percentualeProvvigioni, bool flagRicalcoloProvvigioni = true);

        void CambiaDocTestaRateiDataInizioCompetenza(object dataInizioCompetenza);
        void CambiaDocTestaRateiDataFineCompetenza(object dataFineCompetenza);
        void CambiaDocTestaRateiDataCompetenzaIVAManuale(object dataCompetenza);

        /// <summary>
        /// Five DatiAcc setters and Vettore2 take ricalcolaPrezziRiga, defaulting to false.
        /// Vettore1 and the totals for weight, parcels and volume take only the value.
        /// </summary>
        void CambiaDocDatiAccAspetto(object aspetto, bool ricalcolaPrezziRiga = false);
        void CambiaDocDatiAccCausaleTrasporto(object causaleTrasporto, bool ricalcolaPrezziRiga = false);
        void CambiaDocDatiAccImballo(object imballo, bool ricalcolaPrezziRiga = false);
        void CambiaDocDatiAccPorto(object porto, bool ricalcolaPrezziRiga = false);
        void CambiaDocDatiAccTipoSpedizione(object tipoSpedizione, bool ricalcolaPrezziRiga = false);
        void CambiaDocDatiAccTotalePesoNetto(object totalePesoNetto);
        void CambiaDocDatiAccTotalePesoLordo(object totalePesoLordo);
        void CambiaDocDatiAccTotaleColli(object totaleColli);
        void CambiaDocDatiAccTotaleVolume(object totaleVolume);
        void CambiaDocDatiAccVettore1(object vettore1);
        void CambiaDocDatiAccVettore2(object vettore2, bool ricalcolaPrezziRiga = false);
        #endregion

        #region Metodi di delete

        void DeleteDocTestata(string numeroRegistrazione = "", bool segnalazioneMancatoRipristinoNumDoc = false);
        /// <summary>
        /// A bare call passes false for alreadyDelete and true for both deleteChilds and
        /// rinumeraProgVisuaSta.
        /// </summary>
        void DeleteDocCorpo(bool alreadyDelete = false, bool deleteChilds = true, bool rinumeraProgVisuaSta = true);
        void DeleteDocCorpoRif();
        void DeleteDocCorpoLot();

        #endregion

        #region Metodi di update

        /// <summary>
        /// Each Open method requires its string argument, which has no default.
        /// </summary>
        void OpenDocTestata(string strAppendToWhere);
        void OpenDocTotali(string strAppendToWhere);
        void OpenDocTesOrd(string strAppendToWhere);
        void OpenDocCorpo(string strAppendToWhere);

        /// <summary>
        /// A bare call passes false for alreadyUpdate and true for the six flags after it. To turn
        /// off only the commission step, pass the named argument calcolaProvvigioniRiga: false and
        /// leave the rest at their defaults.
        /// </summary>
        void UpdateDocCorpo(bool alreadyUpdate = false, 
                            bool updateChilds = true, 
                            bool elaboraDistintaBaseCongelata = true,
                            bool ricalcolaTotaliDocumento = true,
                            bool calcolaImportiRiga = true,
                            bool calcolaCostiRiga = true,
                            bool calcolaProvvigioniRiga = true);

        void UpdateDocCorpoCoin();
        void UpdateDocCorpoPers();
        void UpdateDocCorpoProge();
        void UpdateDocCorpoLot();
        void UpdateDocTestaPers();
        /// <summary>
        /// The first two parameters match UpdateDocCorpo's, with the same defaults of false and
        /// true.
        /// </summary>
        void UpdateDocTestata(bool alreadyUpdate = false, bool updateChilds = true);
        void UpdateDocTotali();
        void UpdateDocTesOrd();

        /// <summary>
        /// numeroRegistrazione is required here, whereas it is optional on DeleteDocTestata.
        /// </summary>
        void ModifyDocTestata(string numeroRegistrazione, bool openChilds = true);
        /// <summary>
        /// progRiga defaults to 0, as on AddNewDocCorpo. Both filterChilds and addNewChildsIfNoRows
        /// default to true.
        /// </summary>
        void ModifyDocCorpo(int progRiga = 0, bool filterChilds = true, bool addNewChildsIfNoRows = true);

        #endregion

        #region Gestione Intra

        bool ImpostaDatiIntra();
        int RegistraIntra { get; set; }
        void ResetDatiIntra();
        void Initialize(DocumentoServiceConfigurations configs);
        /// <summary>
        /// Every accessor from here is keyed by RecordsetType. Aliased enum names have the same
        /// value, so CorpoDocumento, DocumentoCorpo and RstDocCorpo all pass 13.
        /// </summary>
        int GetRecordCount(RecordsetType rsType);
        /// <summary>
        /// Fields are named by string and valued as object, so neither the field name nor the value
        /// type is checked at compile time.
        /// </summary>
        void SetFieldValue(RecordsetType rsType, string fieldName, object value);
        object GetFieldValue(RecordsetType rsType, string fieldName);
        object GetBookmark(RecordsetType rsType);
        void RecordsetFind(RecordsetType rsType, string criteria);
        /// <summary>
        /// This takes the same pair of arguments as RecordsetFind but returns a bool instead of
        /// void.
        /// </summary>
        bool RecordsetRecordExists(RecordsetType rsType, string criteria);
        /// <summary>
        /// The filter is typed object, unlike the string criteria that RecordsetFind takes.
        /// </summary>
        void RecordsetFilter(RecordsetType rsType, object filter);
        void RecordsetResetFilter(RecordsetType rsType);
        void RideterminaContropartiteCorpo();
        /// <summary>
        /// By C# rules the implementation must assign both out values before it returns normally.
        /// registraIntra is an int, the same type as the RegistraIntra property.
        /// </summary>
        void CheckDocumentoConRegistrazioneIntra(decimal ditta, decimal codiceClifor, decimal tipocf, DateTime dataDoc, string codDestinatario, out bool isMovIntra, out int registraIntra);
        void SetNewRecordset(RecordsetType rsType, string sql);
        /// <summary>
        /// An Obsolete attribute with no arguments only produces a compiler warning, so existing
        /// calls still build.
        /// </summary>
        [Obsolete]
        long GetStato();
        #endregion


        /// <summary>
        /// All six flags default to true. For example, RicalcolaTotaliDaRigheCorpo(scadenze: false)
        /// passes false only for scadenze.
        /// </summary>
        void RicalcolaTotaliDaRigheCorpo(bool importoNettoScontiPiede = true, bool contropartiteCastellettoIva = true, bool totaliDocumento = true, bool scadenze = true, bool ultimoProgressivoRiga = true, bool totaliProvvigioni = true);

        [Obsolete]
        void RicalcolaImportiProvvigioni();

        bool PrezzoDaListiniParametrici();

        bool ElementoListiniPAttivo(string fstrElemento);

        /// <summary>
        /// This and the other RegDocIn_ members take a bool and return nothing. The interface
        /// declares no getter for the values they set.
        /// </summary>
        void RegDocIn_RicalcolaPrezziRigheParametrico(bool value);

        void RegDocIn_SetCodiceIvaTestataImpostatoManualmente(bool value);

        long GetStatoBloccoMerce();

        string GetStatoDesc();

        void RegDocIn_DisabilitaLogOpManListiniP(bool value);

        void DeleteDocTestaRif();

        void UpdateDocTestaRif();

        /// <summary>
        /// The bookmark is typed object, as GetBookmark's result is. fboolProgrVisualStampa is a
        /// long defaulting to 0, and fboolEsplodiDistBa defaults to false.
        /// </summary>
        bool EsplodiProdottoKit(object fvarBookmarkRigaDaEsplodere, long fboolProgrVisualStampa = 0, bool fboolEsplodiDistBa = false);
    }
}
