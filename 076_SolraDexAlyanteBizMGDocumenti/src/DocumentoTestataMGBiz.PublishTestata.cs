/*
 * Copies the changed header fields of a warehouse document entity into a document engine
 * (`IDocumentoService`), then publishes the related sub-sections. It reads the entity's
 * modified-property names twice. An unsorted list drives a fixed block of engine calls for core
 * fields such as party, dates, numbering, payment, currency and VAT. A copy sorted by
 * `DocumentoPropertiesComparer` then drives a switch that either writes the matching `DO11_` field
 * directly or calls a dedicated `CambiaDocTestata...` method. After that it refreshes certain body
 * rows, makes sure a totals record exists, and hands off to the other `InternalPublishTestata...`
 * methods in a fixed order. The returned flag tells the caller whether a state change (`StatoRDA`)
 * was pushed during the run.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.Alyante.MG_Documenti.Utilities;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Services;

namespace SolraDex.Alyante.Biz.MG_Documenti
{
    public partial class DocumentoTestataMGBiz
    {
        /// <summary>
        /// Works only on properties the entity reports as modified, so unchanged fields are never
        /// sent to the engine. The incoming `isStateChanged` is passed through and returned
        /// unchanged unless `StatoRDA` is among the changes, in which case it comes back true.
        /// </summary>
        private bool InternalPublishTestata(DocumentoTestataMG entity, IDocumentoService boDoc, bool isStateChanged)
        {
            // The document counts as "empty" only when both the registration date and the document
            // date are still `DateTime.MinValue`; this flag is used solely to choose the value
            // sent for `Datadoc`.
            bool isNewDocumentoEmpty = entity.Datareg == DateTime.MinValue && entity.Datadoc == DateTime.MinValue;

            // This sorted copy feeds the switch loop below, so the per-property writes there
            // happen in the order the comparer defines rather than the order the entity reports
            // them.
            List<string> modifiedProperties = entity.GetModifiedProperties().ToList();
            modifiedProperties.Sort(new DocumentoPropertiesComparer());

            // A second, unsorted read of the same names; it is only used for `Contains` checks, so
            // its order does not matter.
            IReadOnlyList<string> scalarModifiedProperties = entity.GetModifiedProperties();
            // The customer/supplier change is the first engine call made, ahead of every other
            // header change in this method.
            if (scalarModifiedProperties.Contains("CliforCg44"))
            {
                boDoc.CambiaDocTestataCliFor(entity.CliforCg44, true, false, false, false);
            }

            if (scalarModifiedProperties.Contains("Datareg"))
            {
                // An unset registration date is replaced by today's date, so the engine never
                // receives `DateTime.MinValue` for `Datareg`.
                boDoc.CambiaDocTestataDataReg(entity.Datareg == DateTime.MinValue ? DateTime.Today : entity.Datareg);
            }

            if (scalarModifiedProperties.Contains("Datadoc"))
            {
                // Three-way choice. If both dates are unset, today's date is sent. If only
                // `Datadoc` is unset, the registration date is copied into it. Otherwise `Datadoc`
                // is sent as is. Example: with `Datareg` already set and `Datadoc` left at
                // `MinValue`, `isNewDocumentoEmpty` is false and the engine receives the `Datareg`
                // value.
                boDoc.CambiaDocTestataDataDoc(isNewDocumentoEmpty ? DateTime.Today : entity.Datadoc == DateTime.MinValue ? entity.Datareg : entity.Datadoc);
            }

            if (scalarModifiedProperties.Contains("Sezdoc"))
            {
                string ts = entity.Sezdoc;
                // Reads the section currently held by the engine's header recordset, so the
                // section is re-applied only when it actually differs from the entity's value.
                string bo = (string)boDoc.GetFieldValue(RecordsetType.Testata, "DO11_SEZDOC");
                if (ts != bo)
                {
                    boDoc.CambiaDocTestataSezDoc(entity.Sezdoc, false, "", true, true);
                }
            }

            if (scalarModifiedProperties.Contains("Numdoc"))
            {
                // Solo se <> 0 per gestire il caso di azzeramento registrazione
                if (entity.Numdoc != 0)
                    boDoc.CambiaDocTestataNumDoc(entity.Numdoc);
            }

            // The flag is converted to `short` with `Convert.ToInt16` before it is handed to the
            // engine.
            if (scalarModifiedProperties.Contains("FlgDocbis"))
                boDoc.CambiaDocTestataFlgDocBis(Convert.ToInt16(entity.FlgDocbis));

            // The remaining scalar checks each forward a single value when its property is marked
            // modified; the boolean arguments are fixed engine options that do not depend on the
            // entity.
            if (scalarModifiedProperties.Contains("Coddep"))
                boDoc.CambiaDocTestataCodDep(entity.Coddep, false, false);

            if (scalarModifiedProperties.Contains("CodpagCg62"))
                boDoc.CambiaDocTestataCodPag(entity.CodpagCg62, true);

            if (scalarModifiedProperties.Contains("Cliforfatt"))
                boDoc.CambiaDocTestataCliForFatt(entity.Cliforfatt, false);

            if (scalarModifiedProperties.Contains("ProgrEf08"))
                boDoc.CambiaDocTestataProgrBanca(entity.ProgrEf08);

            if (scalarModifiedProperties.Contains("BancaCg12"))
                boDoc.CambiaDocTestataBanca(entity.BancaCg12);

            if (scalarModifiedProperties.Contains("CodcabCg13"))
                boDoc.CambiaDocTestataCodCab(entity.CodcabCg13);

            // If both `CodivaCg28` and `EsclusioneIvaTestata` changed, this call runs first and
            // the exclusion block further down then clears the code again.
            if (scalarModifiedProperties.Contains("CodivaCg28"))
                boDoc.CambiaDocTestataAliva(entity.CodivaCg28);

            if (scalarModifiedProperties.Contains("ValutaCg08"))
                boDoc.CambiaDocTestataValuta(entity.ValutaCg08, false);

            if (scalarModifiedProperties.Contains("Datacambio"))
                boDoc.CambiaDocTestataDataCambio(entity.Datacambio);

            if (scalarModifiedProperties.Contains("Cambio"))
                boDoc.CambiaDocTestataCambio(entity.Cambio);

            if (scalarModifiedProperties.Contains("CausmagMg51"))
                boDoc.CambiaDocTestataCausMag(entity.CausmagMg51);

            if (scalarModifiedProperties.Contains("CauprestCg15"))
                boDoc.CambiaDocTestataCausalePrest(entity.CauprestCg15, true);

            // The VAT exclusion is only acted on when it is set; clearing it (null or zero) leaves
            // the header VAT code as it is.
            if (scalarModifiedProperties.Contains("EsclusioneIvaTestata"))
            {
                byte? eiva = entity.EsclusioneIvaTestata;
                // In effect the header VAT code is cleared only when the exclusion holds a
                // non-zero value. Example: a value of 1 clears the code, while 0 or null skips
                // this block.
                if (eiva.HasValue && (eiva.Value != 0 || !eiva.HasValue))
                {
                    // The clearing call is bracketed by the "set manually" switch: it is turned on
                    // before `CambiaDocTestataAliva(null)` and turned back off right after, so the
                    // switch stays on only for that one call.
                    boDoc.RegDocIn_SetCodiceIvaTestataImpostatoManualmente(true);
                    boDoc.CambiaDocTestataAliva(null);
                    boDoc.RegDocIn_SetCodiceIvaTestataImpostatoManualmente(false);
                }
            }

            // The tender data is sent when Cig or Cup changed; both are passed because the engine
            // takes them as a pair.
            if (scalarModifiedProperties.Contains("Cig") || scalarModifiedProperties.Contains("Cup"))
                boDoc.CambiaDocTestataAppalto(entity.Cig, entity.Cup);

            // Every modified name, including those already handled above, passes through this
            // switch. Names with no case fall to `default` and are only logged.
            foreach (string tmp in modifiedProperties)
            {
                // The loop variable is copied to a local so it can be passed by name to
                // `GetPropertyValue` and to the log message.
                string modifiedProperty = tmp;

                switch (modifiedProperty)
                {
                    case "AnagblCg16":
                        // Plain fields go straight into the engine's header recordset through
                        // `SetFieldValue` with their `DO11_` column name; fields that need
                        // engine-side logic go through a `CambiaDocTestata...` call instead.
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_ANAGBL_CG16", entity.AnagblCg16);
                        break;
                    case "Annodoc":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_ANNODOC", entity.Annodoc);
                        break;
                    case "Annopart":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_ANNOPART", entity.Annopart);
                        break;
                    case "Clifordest":
                        boDoc.CambiaDocTestataCliForDest(entity.Clifordest, false);
                        break;
                    case "CodanagcontatCo11":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_CODANAGCONTAT_CO11", entity.CodanagcontatCo11);
                        break;
                    case "CodbloccoMg25":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_CODBLOCCO_MG25", entity.CodbloccoMg25);
                        break;
                    case "Coddepcol":
                        // The deposit-link value is fetched by property name through
                        // `GetPropertyValue` rather than through a typed property.
                        boDoc.CambiaDocTestataCodDepCol(entity.GetPropertyValue(modifiedProperty));
                        break;
                    case "CoddestcontatCo12":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_CODDESTCONTAT_CO12", entity.CoddestcontatCo12);
                        break;
                    case "CodlineaPd01":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_CODLINEA_PD01", entity.CodlineaPd01);
                        break;
                    case "CodnotrasfDo28":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_CODNOTRASF_DO28", entity.CodnotrasfDo28);
                        break;
                    case "CodragMg24":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_CODRAG_MG24", entity.CodragMg24);
                        break;
                    case "CodrepPd07":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_CODREP_PD07", entity.CodrepPd07);
                        break;
                    case "CodsedeCg31":
                        // The change is keyed on `CodsedeCg31`, but the value sent is the code of
                        // the `SedeCO` object. `SedeCO` must therefore be non-null whenever this
                        // property is marked modified.
                        boDoc.CambiaDocTestataSede(entity.SedeCO.Codice, false);
                        break;
                    case "Datafinevalid":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_DATAFINEVALID", entity.Datafinevalid);
                        break;
                    case "Datainiziopag":
                        // A change of payment start date can require parametric repricing of the
                        // body before the new date is written. That happens only when prices come
                        // from parametric price lists, the payment-code element is active in them,
                        // and the body has at least one row.
                        bool isModelliTestataAndListiniParametrici = boDoc.PrezzoDaListiniParametrici();
                        if (isModelliTestataAndListiniParametrici)
                        {
                            bool elCodpagListAttivo = boDoc.ElementoListiniPAttivo("DO11_CODPAG_CG62");
                            if (elCodpagListAttivo && boDoc.GetRecordCount(RecordsetType.CorpoDocumento) > 0)
                            {
                                // The key of the current body row is saved before filtering, so
                                // the same row can be found again afterwards.
                                string numRegCO99 = (string)boDoc.GetFieldValue(RecordsetType.CorpoDocumento, "DO30_NUMREG_CO99");
                                long progRigaDO30 = (long)boDoc.GetFieldValue(RecordsetType.CorpoDocumento, "DO30_PROGRIGA");

                                // Filters the body to rows of type `Normale`, with a further
                                // condition on the article code column. Whether any rows survive
                                // decides whether prices are recalculated.
                                boDoc.RecordsetFilter(RecordsetType.CorpoDocumento, String.Format("{0} = {1} AND {2} <> {3}", "DO30_INDTIPORIGA", (int)TipoRiga.Normale, "DO30_CODART_MG66", ""));
                                bool esistonoRigheNormali = boDoc.GetRecordCount(RecordsetType.CorpoDocumento) > 0;

                                // Repositions on the row that was current before filtering, using
                                // the saved registration number and row progressive.
                                boDoc.RecordsetFind(RecordsetType.CorpoDocumento, String.Format("{0} = {1} AND {2} = {3}", "DO30_NUMREG_CO99", numRegCO99, "DO30_PROGRIGA", progRigaDO30));

                                if (esistonoRigheNormali)
                                {
                                    // After the parametric recalculation, the engine's own current
                                    // payment code is re-applied to the header. The entity's value
                                    // is not used here, so payment-driven data is recomputed
                                    // against unchanged payment terms.
                                    boDoc.RegDocIn_RicalcolaPrezziRigheParametrico(true);
                                    string codpag = (string)boDoc.GetFieldValue(RecordsetType.Testata, "DO11_CODPAG_CG62");
                                    boDoc.CambiaDocTestataCodPag(codpag, true);
                                }
                            }
                        }


                        // The start date itself is always written, whether or not the repricing
                        // branch above ran.
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_DATAINIZIOPAG", entity.Datainiziopag);
                        break;
                    case "Dataplafond":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_DATAPLAFOND", entity.Dataplafond);
                        break;
                    case "Datatrasfcv":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_DATATRASFCV", entity.Datatrasfcv);
                        break;
                    case "Descraggcont":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_DESCRAGGCONT", entity.Descraggcont);
                        break;
                    case "FlgArrl96":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGARRL96", entity.FlgArrl96);
                        break;
                    case "FlgClifat":
                        boDoc.CambiaDocTestataFlgCliFat(entity.FlgClifat);
                        break;
                    case "FlgContivar":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGCONTIVAR", entity.FlgContivar);
                        break;
                    case "FlgDaconsolid":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGDACONSOLID", entity.FlgDaconsolid);
                        break;
                    case "FlgDaticlfat":
                        boDoc.CambiaDocTestataFlgDatiClFat(entity.FlgDaticlfat);
                        break;
                    case "FlgDavistare":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGDAVISTARE", entity.FlgDavistare);
                        break;
                    case "FlgDefpiede":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGDEFPIEDE", entity.FlgDefpiede);
                        break;
                    case "FlgDocsospeso":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGDOCSOSPESO", entity.FlgDocsospeso);
                        break;
                    case "FlgDocstamp":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGDOCSTAMP", entity.FlgDocstamp);
                        break;
                    case "FlgEsclbollies":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGESCLBOLLIES", entity.FlgEsclbollies);
                        break;
                    case "FlgEst":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGEST", entity.FlgEst);
                        break;
                    case "FlgEstratto":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGESTRATTO", entity.FlgEstratto);
                        break;
                    case "FlgEvasval":
                        boDoc.CambiaDocTestataFlgEvasVal(entity.FlgEvasval, false);
                        break;
                    case "FlgMonetacon":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGMONETACON", entity.FlgMonetacon);
                        break;
                    case "FlgNocamb":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGNOCAMB", entity.FlgNocamb);
                        break;
                    case "FlgPackingst":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGPACKINGST", entity.FlgPackingst);
                        break;
                    case "FlgPagnoscag":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGPAGNOSCAG", entity.FlgPagnoscag);
                        break;
                    case "FlgPartbis":
                        boDoc.CambiaDocTestataFlgPartBis(entity.FlgPartbis);
                        break;
                    case "FlgPers":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGPERS", entity.FlgPers);
                        break;
                    case "FlgRiccontab":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGRICCONTAB", entity.FlgRiccontab);
                        break;
                    case "FlgRicincas":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGRICINCAS", entity.FlgRicincas);
                        break;
                    case "FlgScadvar":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGSCADVAR", entity.FlgScadvar);
                        break;
                    case "FlgSospintento":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGSOSPINTENTO", entity.FlgSospintento);
                        break;
                    case "FlgSpbolli":
                        boDoc.CambiaDocTestataFlgSpBolli(entity.FlgSpbolli);
                        break;
                    case "FlgSpincas":
                        boDoc.CambiaDocTestataFlgSpincas(entity.FlgSpincas);
                        break;
                    case "FlgStampabloc":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGSTAMPABLOC", entity.FlgStampabloc);
                        break;
                    case "FlgStorico":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGSTORICO", entity.FlgStorico);
                        break;
                    case "FlgTaxliable":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGTAXLIABLE", entity.FlgTaxliable);
                        break;
                    case "FlgTradacv":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGTRADACV", entity.FlgTradacv);
                        break;
                    case "FlgUsetax":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGUSETAX", entity.FlgUsetax);
                        break;
                    case "FlgValfasi":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_FLGVALFASI", entity.FlgValfasi);
                        break;
                    case "IdCo1a":
                        // These dedicated calls pass fixed boolean options to the engine; only the
                        // first argument comes from the entity.
                        boDoc.CambiaDocTestataDivisione(entity.IdCo1a, false, true);
                        break;
                    case "IdcontCo02":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_IDCONT_CO02", entity.IdcontCo02);
                        break;
                    case "IdmediaCg99":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_IDMEDIA_CG99", entity.IdmediaCg99);
                        break;
                    case "IdMg28":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_ID_MG28", entity.IdMg28);
                        break;
                    case "IdMg35":
                        boDoc.CambiaDocTestataCCPassivo(entity.IdMg35);
                        break;
                    case "Imporpagfix":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_IMPORPAGFIX", entity.Imporpagfix);
                        break;
                    case "Indconvclifat":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_INDCONVCLIFAT", entity.Indconvclifat);
                        break;
                    case "Indcosvend":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_INDCOSVEND", entity.Indcosvend);
                        break;
                    case "Indfattpa":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_INDFATTPA", entity.Indfattpa);
                        break;
                    case "Indgenerdoc":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_INDGENERDOC", entity.Indgenerdoc);
                        break;
                    case "Indimporfix":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_INDIMPORFIX", entity.Indimporfix);
                        break;
                    case "Indincl3k":
                        boDoc.CambiaDocTestataIndIncl3k(entity.Indincl3k);
                        break;
                    case "Indlisacqven":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_INDLISACQVEN", entity.Indlisacqven);
                        break;
                    case "Indlisfisso":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_INDLISFISSO", entity.Indlisfisso);
                        break;
                    case "Indmonetadoc":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_INDMONETADOC", entity.Indmonetadoc);
                        break;
                    case "Indmonetasta":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_INDMONETASTA", entity.Indmonetasta);
                        break;
                    case "Indprovprez":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_INDPROVPREZ", entity.Indprovprez);
                        break;
                    case "Indspesecum":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_INDSPESECUM", entity.Indspesecum);
                        break;
                    case "Indspesef1":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_INDSPESEF1", entity.Indspesef1);
                        break;
                    case "Indspesef2":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_INDSPESEF2", entity.Indspesef2);
                        break;
                    case "Indtipocodcf":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_INDTIPOCODCF", entity.Indtipocodcf);
                        break;
                    case "Indtiporegiva":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_INDTIPOREGIVA", entity.Indtiporegiva);
                        break;
                    case "Indtrasfprev":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_INDTRASFPREV", entity.Indtrasfprev);
                        break;
                    case "Indvalorizdiba":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_INDVALORIZDIBA", entity.Indvalorizdiba);
                        break;
                    case "Irs1099":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_IRS1099", entity.Irs1099);
                        break;
                    case "LineaFa05":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_LINEA_FA05", entity.LineaFa05);
                        break;
                    case "Listmag":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_LISTMAG", entity.Listmag);
                        break;
                    case "Notedocum":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_NOTEDOCUM", entity.Notedocum);
                        break;
                    case "Numautof":
                        boDoc.CambiaDocTestataNumAutofattura(entity.Numautof);
                        break;
                    case "Numdocorig":
                        boDoc.CambiaDocTestataNumDocOrig(entity.Numdocorig);
                        break;
                    case "Numlisfisso":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_NUMLISFISSO", entity.Numlisfisso);
                        break;
                    case "Numlistcosvend":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_NUMLISTCOSVEND", entity.Numlistcosvend);
                        break;
                    case "Numlistdiba":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_NUMLISTDIBA", entity.Numlistdiba);
                        break;
                    case "Numpart":
                        boDoc.CambiaDocTestataNumPart(entity.Numpart);
                        break;
                    case "OperatoreMg01":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_OPERATORE_MG01", entity.OperatoreMg01);
                        break;
                    case "Prefsscc":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_PREFSSCC", entity.Prefsscc);
                        break;
                    case "RiferammpaCg1n":
                        // Changing the PA reference also sends the entity's current PA office. If
                        // `UfficiopaCg1m` changed as well, its own case below runs too, in the
                        // order set by the comparer.
                        boDoc.CambiaDocTestataRiferAmmPA(entity.RiferammpaCg1n, entity.UfficiopaCg1m);
                        break;
                    case "Sezautof":
                        boDoc.CambiaDocTestataSezAutofattura(entity.Sezautof, true);
                        break;
                    case "Sezpart":
                        boDoc.CambiaDocTestataSezPart(entity.Sezpart);
                        break;
                    case "Spesef1Mg04":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_SPESEF1_MG04", entity.Spesef1Mg04);
                        break;
                    case "Spesef2Mg04":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_SPESEF2_MG04", entity.Spesef2Mg04);
                        break;
                    case "StagioneMg5t":
                        boDoc.CambiaDocTestataStagione(entity.StagioneMg5t, false, true);
                        break;
                    case "StatoRDA":
                        // The RDA state is not written through the engine but through the
                        // data-access layer with `TipoOperazione.COMPLETA`. Setting the flag makes
                        // the method report the state change to its caller.
                        CurrentTypedDal.UpdateStatoRDA(entity, TipoOperazione.COMPLETA);
                        isStateChanged = true;
                        break;
                    case "TaxareaNv01":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_TAXAREA_NV01", entity.TaxareaNv01);
                        break;
                    case "Taxexemptionno":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_TAXEXEMPTIONNO", entity.Taxexemptionno);
                        break;
                    case "Testofix1Mg62":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_TESTOFIX1_MG62", entity.Testofix1Mg62);
                        break;
                    case "Testofix2Mg62":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_TESTOFIX2_MG62", entity.Testofix2Mg62);
                        break;
                    case "Testoletint":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_TESTOLETINT", entity.Testoletint);
                        break;
                    case "Tiponumautof":
                        boDoc.SetFieldValue(RecordsetType.Testata, "DO11_TIPONUMAUTOF", entity.Tiponumautof);
                        break;
                    case "UfficiopaCg1m":
                        // The PA office change takes its companion registry code from the
                        // data-access layer, derived from the entity, rather than from an entity
                        // property.
                        boDoc.CambiaDocTestataUfficioPA(entity.UfficiopaCg1m, CurrentTypedDal.GetCodiceAnagraficaUfficioPA(entity));
                        break;

                    // Nessun comportamento particolare in salvataggio
                    case "BancaCg12": break;

                    // This group of empty cases covers every property already forwarded by the
                    // `Contains` block above. Listing them here keeps them from reaching `default`
                    // and being logged a second time.
                    case "Cambio": break;

                    case "CauprestCg15": break;

                    case "CausmagMg51": break;

                    case "Cig": break;

                    case "CliforCg44": break;

                    case "Cliforfatt": break;

                    case "CodcabCg13": break;

                    case "Coddep": break;

                    case "CodivaCg28": break;

                    case "CodpagCg62": break;

                    case "Cup": break;

                    case "Datacambio": break;

                    case "Datadoc": break;

                    case "Datareg": break;

                    // From here to `ValutaCg08`, the names with no `Contains` check above
                    // (`Ditta`, `DittacfCg44`, `Do11Guid`, `DocumMg36`, `Lastchange`, `NumReg`,
                    // `NumregcolCo99`, `Stipodoc`, `TipocfCg44`, `Tipodoc`, `Tipodocnumeraz`) are
                    // accepted as modified but never sent to the engine by this method.
                    case "Ditta": break;

                    case "DittacfCg44": break;

                    case "Do11Guid": break;

                    case "DocumMg36": break;

                    case "FlgDocbis": break;

                    case "Lastchange": break;

                    case "Numdoc": break;

                    case "NumReg": break;

                    case "NumregcolCo99": break;

                    case "ProgrEf08": break;

                    case "Sezdoc": break;

                    case "Stipodoc": break;

                    case "TipocfCg44": break;

                    case "Tipodoc": break;

                    case "Tipodocnumeraz": break;

                    case "ValutaCg08": break;

                    // Related-object properties are skipped in the switch. Several of them
                    // (`TestataOrdine`, `DocumentoTestataRateiMG`,
                    // `DocumentoDatiAccompagnamentoMG`, `TestataEstesa`, `TestataPersonalizzata`,
                    // `HeadingReferenceDocumentMG`) are published by the dedicated calls at the
                    // end of the method.
                    case "AgenziaCO": break;
                    case "AnagraficaDocumentoDittaMG": break;
                    case "BancaAziendale": break;
                    case "ClienteFornitoreMG": break;
                    case "ClienteFornitoreMGFatturazione": break;
                    case "CodIvaCO": break;
                    case "CondizionePagamentoCO": break;
                    case "DepositoMG": break;
                    case "DepositoMGCollegato": break;
                    case "MasterRegistrazione": break;
                    case "SedeCO": break;
                    case "ValutaCO": break;
                    case "RigheDocumento": break;
                    case "TestataOrdine": break;
                    case "DocumentoDatiAccompagnamentoMG": break;
                    case "PubblicazioneAttualeCO": break;
                    case "StatoAttualeCO": break;
                    case "TotaliDocumento": break;
                    case "TestataEstesa": break;
                    case "TestataPersonalizzata": break;
                    case "HeadingReferenceDocumentMG": break;
                    case "DocumentoTestataRateiMG": break;
                    // An unmatched name neither throws nor reaches the engine; it is only reported
                    // when debug logging is enabled. `EsclusioneIvaTestata` and
                    // `EsclusioneAgentiMultipli` end up here, even though they are acted on
                    // outside the loop.
                    default:
                        if (FrameworkServices.Logger.IsDebugEnabled())
                        {
                            FrameworkServices.Logger.Debug("Attenzione proprietà di documento testata: {0} non gestita in salvataggio!!!", modifiedProperty);
                        }
                        break;
                }
            }

            // Selects body rows that are of type `AnomaliaDocumenti` and have the multi-row
            // commission type. If at least one exists, `UpdateDocCorpo` is run, so the header
            // changes above are carried into those rows.
            boDoc.RecordsetFilter(RecordsetType.CorpoDocumento, String.Format("{0} = {1} AND {2} = {3} ", "DO30_INDTIPORIGA", (int)TipoRiga.AnomaliaDocumenti, "DO30_INDPROVRIGA", (int)TipoRigaProvvigionale.Multiriga));
            if (boDoc.GetRecordCount(RecordsetType.CorpoDocumento) > 0)
                boDoc.UpdateDocCorpo(false, true, true, true, true, true, true);

            // The filter must be reset before the following counts and sub-publishers, otherwise
            // they would see only the filtered body rows.
            boDoc.RecordsetResetFilter(RecordsetType.CorpoDocumento);

            // Makes sure the document has a totals record before the sub-sections are published.
            // When the totals recordset is empty, one is added; when a record already exists,
            // nothing is added.
            bool nessunTotaleInserito = boDoc.GetRecordCount(RecordsetType.Totali) == 0;
            if (nessunTotaleInserito)
            {
                boDoc.AddNewDocTotali(false);
            }

            // The sub-sections are published after all header fields are set, in a fixed order:
            // orders, accruals, projects, accompanying data, extended header, custom header. The
            // agents and heading references follow below.
            InternalPublishTestataOrdini(entity.TestataOrdine, boDoc);
            InternalPublishTestataRatei(entity.DocumentoTestataRateiMG, boDoc);
            InternalPublishTestataProgetti(entity.DocumentoTestataProgettiMG, boDoc);
            InternalPublishTestataDatiAccompagnamento(entity.DocumentoDatiAccompagnamentoMG, boDoc);
            InternalPublishTestataEstesa(entity, boDoc);
            InternalPublishTestataPersonalizzata(entity, boDoc);


            // Agents already on the header are reset only when the exclusion holds a non-zero
            // value. The reset happens before `InternalPublishTestataAgenti`, so the agents
            // published next start from a cleared list.
            if (entity.EsclusioneAgentiMultipli != null && (entity.EsclusioneAgentiMultipli != 0 || !entity.EsclusioneAgentiMultipli.HasValue))
                boDoc.ResetAgentiTestata();

            InternalPublishTestataAgenti(entity, boDoc);
            InternalPublishTestataHeadingReference(entity, boDoc);

            // Returns the caller's flag unchanged, or true if the `StatoRDA` case ran in the loop.
            return isStateChanged;
        }
    }
}
