/*
 * Replays the changes made to a warehouse document's rows into a document engine reached through
 * IDocumentoService. Removed rows are deleted first. Every other row is then either added or
 * positioned on in the engine, and its changed properties are sent through dedicated Cambia calls
 * or direct DO30 field writes. Its child collections are published by helper methods and the row
 * is committed with UpdateDocCorpo. Some rows then trigger follow-up work: a fixed-text row, kit
 * explosion or an added expense row. The class fields _isRowLoaded and deltaProgRiga carry state
 * between steps and between rows, and document totals are recomputed once after the last row.
 */
using System;
using System.Linq;
using System.Data;
using System.Collections.Generic;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Attributes;
using SolraDex.AlyCE.Dal;
using SolraDex.Alyante.CO_Extendibility;
using SolraDex.AlyCE.Services;
using SolraDex.Alyante.MG_Documenti.Utilities;
namespace SolraDex.Alyante.Biz.MG_Documenti
{
	/// <summary>
	/// Classe business che implementa le funzioni di DocumentoTestataMG.
	/// </summary>
	public partial class DocumentoTestataMGBiz : BaseBizWithDMS<DocumentoTestataMG, DocumentoTestataMG.DocumentoTestataMGKey, DocumentoTestataMGSet>, IDocumentoTestataMGBiz
	{
		 /// <summary>
		 /// Returns isStateChanged, which starts as the caller's value and only ever turns true,
		 /// never back to false. boDoc must already hold the document whose rows are being saved,
		 /// because every call here addresses its DocumentoCorpo recordset either by row number or
		 /// through its current record. Each row is handled in turn: position or add, apply changed
		 /// fields, publish children, commit, then optional follow-up rows.
		 /// </summary>
		 private bool InternalPublishRighe(DocumentoTestataMG entity, IDocumentoService boDoc, bool isStateChanged)
            {

                // Each removed row is selected by its ProgrRiga with ModifyDocCorpo and then
                // removed with DeleteDocCorpo, so the delete acts on the record just selected. All
                // deletions run before any added or modified row is written.
                foreach (DocumentoCorpoMG riga in entity.RigheDocumento.RemovedItems)
                {
                    boDoc.ModifyDocCorpo(Convert.ToInt32(riga.ProgrRiga), true);
                    boDoc.DeleteDocCorpo(false, true, true);
                }

                // Rows are taken in ascending ProgrRiga order, so the running offset kept in
                // deltaProgRiga builds up from the first added row to the last one.
                foreach (DocumentoCorpoMG riga in entity.RigheDocumento.OrderBy(a => a.ProgrRiga))
                {
                    // These flags are locals, so they start false for every row and cannot leak
                    // from one row to the next.
                    bool inModCodice = false, inAttOMagaz = false;
                    // When this flag is true and the row turns out to be of type 0, the engine's
                    // price, discount and markup values are compared with the entity's below.
                    bool isPriceDiscForce = Convert.ToBoolean(riga.FlgPriceDiscForce);
                    bool isNeedUpdateDiscountAndPrices = false;
                    // Set only by the FlgNoprov case of the switch; it decides whether commissions
                    // are recalculated and published for this row.
                    bool isNoAccountingMove = false;

                    // _isRowLoaded is a class field reset for every row. It becomes true only when
                    // the row was added or selected in the engine, and it gates the UpdateDocCorpo
                    // commit further down.
                    _isRowLoaded = false;

                    // The names come from the entity's change tracking and are sorted with
                    // DocumentoCorpoPropertiesComparer. The switch loop below sends its engine
                    // calls in this list order, so the comparer decides the order of those calls.
                    List<string> modifiedProperties = riga.GetModifiedProperties().ToList();
                    modifiedProperties.Sort(new DocumentoCorpoPropertiesComparer());


                    if (riga.InternalState == State.Added)
                    {
                        // AddNewDocCorpo opens a new corpo record in the engine. Its third
                        // argument is the row's Progvisuasta, or 0 when the entity has none.
                        boDoc.AddNewDocCorpo(false, 0, riga.Progvisuasta == null ? 0 : Convert.ToInt32(riga.Progvisuasta));
                        // oldProgRiga is the number the entity gave the row, and tmpProgRiga is
                        // the DO30_PROGRIGA the engine assigned to the new record. When they
                        // differ, children linked through Progpadre to this row or later ones are
                        // moved to the engine's numbering.
                        int oldProgRiga = Convert.ToInt32(riga.ProgrRiga);
                        int tmpProgRiga = Convert.ToInt32(boDoc.GetFieldValue(RecordsetType.DocumentoCorpo, "DO30_PROGRIGA"));
                        //gestisce i ripristini episodici dopo eventuali passi in dettaglio vuoto
                        //Verifico che il nuovo valore della res DO30_PROGRIGA sia diverso dal vecchio e
                        //che non sia l'iterazione successiva ad una precedente gestione episodica della 
                        //riga vuota progressiva in cui le due diversità coincidono
                         if (oldProgRiga != tmpProgRiga && deltaProgRiga != (tmpProgRiga - oldProgRiga))
                        {
                            // tmpDelta is the extra shift beyond what earlier added rows already
                            // applied. Example: with deltaProgRiga 0, a row numbered 5 that the
                            // engine numbers 7 gives tmpDelta 2 and deltaProgRiga 2, so a child
                            // with Progpadre 5 becomes 7. A later row numbered 6 that becomes 8
                            // has the same difference of 2 and skips the shift. One numbered 6
                            // that becomes 9 gives tmpDelta 1 and deltaProgRiga 3.
                            int tmpDelta = tmpProgRiga - oldProgRiga - deltaProgRiga;
                            // deltaProgRiga is a class field, not a local, so the running
                            // difference survives from one row to the next.
                            deltaProgRiga = tmpProgRiga - oldProgRiga;
                            // Scans every row of the document that has a Progpadre value,
                            // including rows already published earlier in this loop.
                            foreach (DocumentoCorpoMG rigaChild in from a in entity.RigheDocumento where a.Progpadre.HasValue select a)
                            {
                                // Only children whose parent number is at or above the added row's
                                // old number move; links to parents numbered before it are left
                                // alone. Progpadre is nullable, so the addition works on the
                                // lifted value.
                                if (Convert.ToInt32(rigaChild.Progpadre) >= oldProgRiga)
                                    rigaChild.Progpadre = rigaChild.Progpadre + tmpDelta;
                            }
                        }

                        // The engine now holds this row as its current record, which allows the
                        // UpdateDocCorpo commit after the field calls.
                        _isRowLoaded = true;
                    }
                    else if (riga.State == State.Modified)
                    {
                        // An existing row is selected by its ProgrRiga, so the field calls and the
                        // commit that follow act on it.
                        boDoc.ModifyDocCorpo(Convert.ToInt32(riga.ProgrRiga), true);
                        _isRowLoaded = true;
                    }
            
                    // CambiaDocCorpoIndTipoRiga is called only when Indtiporiga is among the
                    // modified properties. A line with no changes skips it.
                    if(modifiedProperties.Contains("Indtiporiga"))
                    {
                        boDoc.CambiaDocCorpoIndTipoRiga(riga.Indtiporiga);
                    }        
                    // The row type is read back from the engine's current corpo record, not from
                    // the entity, so it reflects any CambiaDocCorpoIndTipoRiga call just made. It
                    // picks which groups of fields are written below: types 0, 1 and 4 get the
                    // full set, type 2 only its descriptions, and other types none.
                    byte indTipoRiga = Convert.ToByte(boDoc.GetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDTIPORIGA"));

                    // For a type 0 row with forced price and discounts, each of the eleven price,
                    // discount and markup fields held by the engine is compared with the entity's
                    // value. Every cast unboxes the field value, so each of those fields must hold
                    // a decimal.
                    if ((isPriceDiscForce) && (indTipoRiga == 0))
                    {
                        isNeedUpdateDiscountAndPrices = (decimal)boDoc.GetFieldValue(RecordsetType.DocumentoCorpo, "DO30_PREZZO1") != riga.Prezzo1;
                        isNeedUpdateDiscountAndPrices = isNeedUpdateDiscountAndPrices || (decimal)boDoc.GetFieldValue(RecordsetType.DocumentoCorpo, "DO30_SCPER1") != riga.Scper1;
                        isNeedUpdateDiscountAndPrices = isNeedUpdateDiscountAndPrices || (decimal)boDoc.GetFieldValue(RecordsetType.DocumentoCorpo, "DO30_SCPER2") != riga.Scper2;
                        isNeedUpdateDiscountAndPrices = isNeedUpdateDiscountAndPrices || (decimal)boDoc.GetFieldValue(RecordsetType.DocumentoCorpo, "DO30_SCPER3") != riga.Scper3;
                        isNeedUpdateDiscountAndPrices = isNeedUpdateDiscountAndPrices || (decimal)boDoc.GetFieldValue(RecordsetType.DocumentoCorpo, "DO30_SCPER4") != riga.Scper4;
                        isNeedUpdateDiscountAndPrices = isNeedUpdateDiscountAndPrices || (decimal)boDoc.GetFieldValue(RecordsetType.DocumentoCorpo, "DO30_SCPER5") != riga.Scper5;
                        isNeedUpdateDiscountAndPrices = isNeedUpdateDiscountAndPrices || (decimal)boDoc.GetFieldValue(RecordsetType.DocumentoCorpo, "DO30_SCPER6") != riga.Scper6;
                        isNeedUpdateDiscountAndPrices = isNeedUpdateDiscountAndPrices || (decimal)boDoc.GetFieldValue(RecordsetType.DocumentoCorpo, "DO30_SCIMP") != riga.Scimp;
                        isNeedUpdateDiscountAndPrices = isNeedUpdateDiscountAndPrices || (decimal)boDoc.GetFieldValue(RecordsetType.DocumentoCorpo, "DO30_MAGPER1") != riga.Magper1;
                        isNeedUpdateDiscountAndPrices = isNeedUpdateDiscountAndPrices || (decimal)boDoc.GetFieldValue(RecordsetType.DocumentoCorpo, "DO30_MAGPER2") != riga.Magper2;
                        isNeedUpdateDiscountAndPrices = isNeedUpdateDiscountAndPrices || (decimal)boDoc.GetFieldValue(RecordsetType.DocumentoCorpo, "DO30_MAGIMP") != riga.Magimp;

                        // If any one of the eleven differs, all eleven names are appended. The
                        // dedicated calls below then re-send the whole set from the entity, not
                        // only the value that changed.
                        if (isNeedUpdateDiscountAndPrices == true)
                        {
                            // Names are appended after sorting and may already be in the list. A
                            // duplicate is harmless because the checks below use Contains and
                            // these names fall into the ignored cases of the switch.
                            modifiedProperties.Add("Prezzo1");
                            modifiedProperties.Add("Scper1");
                            modifiedProperties.Add("Scper2");
                            modifiedProperties.Add("Scper3");
                            modifiedProperties.Add("Scper4");
                            modifiedProperties.Add("Scper5");
                            modifiedProperties.Add("Scper6");
                            modifiedProperties.Add("Scimp");
                            modifiedProperties.Add("Magper1");
                            modifiedProperties.Add("Magper2");
                            modifiedProperties.Add("Magimp");
                        }
                    }

                    // Types 0, 1 and 4 receive every field group: article, quantities, prices,
                    // discounts, the property switch, the state flow and the child collections.
                    if ((indTipoRiga == 0) || (indTipoRiga == 1) || (indTipoRiga == 4))
                    {
                        // Article code and option are sent together whenever either changed, both
                        // read through GetPropertyValue. This call runs before the quantity and
                        // price calls below.
                        if (modifiedProperties.Contains("CodartMg66") || modifiedProperties.Contains("OpzioneMg5e"))
                        {
                            boDoc.CambiaDocCorpoCodart(riga.GetPropertyValue("CodartMg66"), riga.GetPropertyValue("OpzioneMg5e"), true, true, true);
                        }

                        // A change of Indtipoomag to a value above zero sets inAttOMagaz, which
                        // adds a fixed-text row after this row is committed. A change to zero
                        // still sends the call but adds nothing.
                        if (modifiedProperties.Contains("Indtipoomag"))
                        {
                            boDoc.CambiaDocCorpoIndTipoOmag(riga.Indtipoomag);
                            if (riga.Indtipoomag > 0)
                                inAttOMagaz = true;
                        }

                        // CambiaDocCorpoDescrizioniArticolo receives both Descart and Estdescart.
                        // inModCodice records that Estdescart has already been sent, so the direct
                        // write below is skipped.
                        if (modifiedProperties.Contains("Descart"))
                        {
                            boDoc.CambiaDocCorpoDescrizioniArticolo(riga.Descart, riga.Estdescart);
                            inModCodice = true;
                        }

                        // Reached only when Estdescart changed without Descart. The value is
                        // written straight into DO30_ESTDESCART.
                        if (modifiedProperties.Contains("Estdescart") && !inModCodice)
                        {
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_ESTDESCART", riga.Estdescart);
                        }

                        // The depot goes through its dedicated call, while CoddepcolMg58 below is
                        // a plain field write.
                        if (modifiedProperties.Contains("CoddepMg58"))
                        {
                            boDoc.CambiaDocCorpoCodDep(riga.CoddepMg58, true);
                        }

                        

                        // CoddepcolMg58 and the two conversion factors are written straight into
                        // their DO30 fields. They are set before any quantity call, so the record
                        // already carries the new factors when the quantity calls run.
                        if (modifiedProperties.Contains("CoddepcolMg58"))
                        {
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_CODDEPCOL_MG58", riga.CoddepcolMg58);
                        }


                        if (modifiedProperties.Contains("Fatconv"))
                        {
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FATCONV", riga.Fatconv);
                        }

                        // Fatconvcf also has a case in the switch below, so a changed value is
                        // written a second time, with the same value.
                        if (modifiedProperties.Contains("Fatconvcf"))
                        {
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FATCONVCF", riga.Fatconvcf);
                        }

                        // Quantity calls follow a fixed order, whatever the order of names in the
                        // sorted list: Pzconf, Colli, Qtacf, Qta2, then Qta1. Qta1 is therefore
                        // the last quantity sent.
                        if (modifiedProperties.Contains("Pzconf"))
                        {
                            boDoc.CambiaDocCorpoPzConf(riga.Pzconf, false, false, false);
                        }

                        if (modifiedProperties.Contains("Colli"))
                        {
                            boDoc.CambiaDocCorpoColli(riga.Colli, true, true, true);
                        }

                        if (modifiedProperties.Contains("Qtacf"))
                        {
                            boDoc.CambiaDocCorpoQtaCF(riga.Qtacf, true, true);
                        }

                        if (modifiedProperties.Contains("Qta2"))
                        {
                            boDoc.CambiaDocCorpoQta2(riga.Qta2, true, true);
                        }

                        if (modifiedProperties.Contains("Qta1"))
                        {
                            boDoc.CambiaDocCorpoQta1(riga.Qta1, true, true, true);
                        }

                        // Prices are sent as Prezzocf, Prezzo2, then Prezzo1, each with both flags
                        // false. Prezzocf and Prezzo2 also have cases in the switch below, so a
                        // changed value of either is sent again from there.
                        if (modifiedProperties.Contains("Prezzocf"))
                        {
                            boDoc.CambiaDocCorpoPrezzoCF(riga.Prezzocf, false, false);
                        }

                        if (modifiedProperties.Contains("Prezzo2"))
                        {
                            boDoc.CambiaDocCorpoPrezzo2(riga.Prezzo2, false, false);
                        }

                        if (modifiedProperties.Contains("Prezzo1"))
                        {
                            boDoc.CambiaDocCorpoPrezzo1(riga.Prezzo1, false, false);
                        }

                        // The six percentage discounts and Scimp each go through their own call,
                        // in a fixed order, after the price calls. When the forced-price check
                        // above found a difference, all seven are re-sent here.
                        if (modifiedProperties.Contains("Scper1"))
                        {
                            boDoc.CambiaDocCorpoScPer1(riga.Scper1);
                        }
                        if (modifiedProperties.Contains("Scper2"))
                        {
                            boDoc.CambiaDocCorpoScPer2(riga.Scper2);
                        }
                        if (modifiedProperties.Contains("Scper3"))
                        {
                            boDoc.CambiaDocCorpoScPer3(riga.Scper3);
                        }
                        if (modifiedProperties.Contains("Scper4"))
                        {
                            boDoc.CambiaDocCorpoScPer4(riga.Scper4);
                        }
                        if (modifiedProperties.Contains("Scper5"))
                        {
                            boDoc.CambiaDocCorpoScPer5(riga.Scper5);
                        }
                        if (modifiedProperties.Contains("Scper6"))
                        {
                            boDoc.CambiaDocCorpoScPer6(riga.Scper6);
                        }
                        if (modifiedProperties.Contains("Scimp"))
                        {
                            boDoc.CambiaDocCorpoScImp(riga.Scimp);
                        }

                        // Each Magper call is bracketed by RegDocIn_DisabilitaLogOpManListiniP,
                        // with false before and true after, so the setting is back to true once
                        // the call returns. If the Magper call throws, the restoring call is not
                        // reached.
                        if (modifiedProperties.Contains("Magper1"))
                        {
                            boDoc.RegDocIn_DisabilitaLogOpManListiniP(false);
                            boDoc.CambiaDocCorpoMagPer1(riga.Magper1);
                            boDoc.RegDocIn_DisabilitaLogOpManListiniP(true);
                        }
                        if (modifiedProperties.Contains("Magper2"))
                        {
                            boDoc.RegDocIn_DisabilitaLogOpManListiniP(false);
                            boDoc.CambiaDocCorpoMagPer2(riga.Magper2);
                            boDoc.RegDocIn_DisabilitaLogOpManListiniP(true);
                        }
                        // Magimp goes through its call without the bracketing used for the two
                        // Magper percentages.
                        if (modifiedProperties.Contains("Magimp"))
                        {
                            boDoc.CambiaDocCorpoMagImp(riga.Magimp);
                        }

                        // The tender data is pushed when Cig or Cup has changed, and both values
                        // are sent together.
                        if (modifiedProperties.Contains("Cig") || modifiedProperties.Contains("Cup"))
                        {
                            boDoc.CambiaDocCorpoAppalto(riga.Cig, riga.Cup);
                        }

                        // Every changed name is dispatched here in the comparer's order, including
                        // names appended above. Names already applied by the dedicated blocks, or
                        // published through the child helpers, fall through to the empty case near
                        // the end. Anything not listed reaches default.
                        foreach (string propName in modifiedProperties)
                        {
                            switch (propName)
                            {
                                // AlivaCg28, FlgIvarid and AlivaeffCg28 go through engine calls,
                                // while AlivacompCg28 is only written to its field.
                                case "AlivaCg28":
                                    boDoc.CambiaDocCorpoAliva(riga.AlivaCg28);
                                    break;
                                case "FlgIvarid":
                                    boDoc.CambiaDocCorpoIvaRidotta(riga.FlgIvarid);
                                    break;
                                case "AlivaeffCg28":
                                    boDoc.CambiaDocCorpoAlivaEffettiva(riga.AlivaeffCg28);
                                    break;
                                case "AlivacompCg28":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_ALIVACOMP_CG28", riga.AlivacompCg28);
                                    break;
                                // Fields without a dedicated Cambia call are written straight to
                                // their DO30 column through SetFieldValue, using the entity's
                                // value as is.
                                case "Altezza":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_ALTEZZA", riga.Altezza);
                                    break;
                                case "Barcode":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_BARCODE", riga.Barcode);
                                    break;
                                case "Base":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_BASE", riga.Base);
                                    break;
                                case "Capacita":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_CAPACITA", riga.Capacita);
                                    break;
                                case "CausmagMg51":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_CAUSMAG_MG51", riga.CausmagMg51);
                                    break;
                                case "CodabbFa02":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_CODABB_FA02", riga.CodabbFa02);
                                    break;
                                case "CodartcampMg94":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_CODARTCAMP_MG94", riga.CodartcampMg94);
                                    break;
                                // Codartcli and Codartfor each have a dedicated engine call
                                // instead of a field write.
                                case "Codartcli":
                                    boDoc.CambiaDocCorpoCodiceArticoloCliente(riga.Codartcli);
                                    break;
                                case "Codartfor":
                                    boDoc.CambiaDocCorpoCodiceArticoloFornitore(riga.Codartfor);
                                    break;
                                case "CoddepdistMg58":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_CODDEPDIST_MG58", riga.CoddepdistMg58);
                                    break;
                                // The four Codescl values are read by name through
                                // GetPropertyValue rather than through typed properties, and
                                // written as returned.
                                case "Codescl1Mg82":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_CODESCL1_MG82", riga.GetPropertyValue("Codescl1Mg82"));
                                    break;
                                case "Codescl2Mg82":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_CODESCL2_MG82", riga.GetPropertyValue("Codescl2Mg82"));
                                    break;
                                case "Codescl3Mg82":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_CODESCL3_MG82", riga.GetPropertyValue("Codescl3Mg82"));
                                    break;
                                case "Codescl4Mg82":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_CODESCL4_MG82", riga.GetPropertyValue("Codescl4Mg82"));
                                    break;
                                case "CodfasePd12":
                                    boDoc.CambiaDocCorpoFase(riga.CodfasePd12);
                                    break;
                                case "CodgrucampMg94":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_CODGRUCAMP_MG94", riga.CodgrucampMg94);
                                    break;
                                case "CodpagCg62":
                                    boDoc.CambiaDocCorpoCodPag(riga.CodpagCg62);
                                    break;
                                case "CodschedaMg42":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_CODSCHEDA_MG42", riga.CodschedaMg42);
                                    break;
                                case "CodsedeCg31":
                                    boDoc.CambiaDocCorpoSede(riga.CodsedeCg31);
                                    break;
                                // CodspesaMg04 and CodtestofixMg62 are also read through
                                // GetPropertyValue and passed to their engine calls.
                                case "CodspesaMg04":
                                    boDoc.CambiaDocCorpoCodSpesa(riga.GetPropertyValue("CodspesaMg04"), true);
                                    break;
                                case "CodtestofixMg62":
                                    boDoc.CambiaDocCorpoTestoFix(riga.GetPropertyValue("CodtestofixMg62"));
                                    break;
                                case "Costotot":
                                    boDoc.CambiaDocCorpoCostoTot(riga.Costotot);
                                    break;
                                case "CostototVal":
                                    boDoc.CambiaDocCorpoCostoTotVal(riga.CostototVal);
                                    break;
                                case "CpmerceCg24":
                                    boDoc.CambiaDocCorpoCpMerce(riga.CpmerceCg24, true);
                                    break;
                                case "Descartl":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_DESCARTL", riga.Descartl);
                                    break;
                                case "Estdescartl":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_ESTDESCARTL", riga.Estdescartl);
                                    break;
                                // Second write of DO30_FATCONVCF when Fatconvcf changed; the first
                                // came from the block before the quantity calls.
                                case "Fatconvcf":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FATCONVCF", riga.Fatconvcf);
                                    break;
                                case "FlgAgggrupf":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGAGGGRUPF", riga.FlgAgggrupf);
                                    break;
                                case "FlgAggmagaz":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGAGGMAGAZ", riga.FlgAggmagaz);
                                    break;
                                case "FlgAlivaeffvar":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGALIVAEFFVAR", riga.FlgAlivaeffvar);
                                    break;
                                case "FlgCaricpf":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGCARICPF", riga.FlgCaricpf);
                                    break;
                                case "FlgContribinteg":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGCONTRIBINTEG", riga.FlgContribinteg);
                                    break;
                                case "FlgContribprev":
                                    boDoc.CambiaDocCorpoFlgContribPrev(riga.FlgContribprev);
                                    break;
                                case "FlgDastgior":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGDASTGIOR", riga.FlgDastgior);
                                    break;
                                case "FlgEsclasspart":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGESCLASSPART", riga.FlgEsclasspart);
                                    break;
                                case "FlgEsclscpiede":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGESCLSCPIEDE", riga.FlgEsclscpiede);
                                    break;
                                case "FlgEsclspese":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGESCLSPESE", riga.FlgEsclspese);
                                    break;
                                case "FlgEsclstamp":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGESCLSTAMP", riga.FlgEsclstamp);
                                    break;
                                case "FlgEspldist":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGESPLDIST", riga.FlgEspldist);
                                    break;
                                case "FlgEst":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGEST", riga.FlgEst);
                                    break;
                                case "FlgEvasval":
                                    // A failed CambiaDocCorpoFlgEvasVal only logs a warning, and
                                    // only when warn logging is on. Publishing continues and the
                                    // row is still committed.
                                    bool result = boDoc.CambiaDocCorpoFlgEvasVal(riga.FlgEvasval);
                                    if (!result && Logger.IsWarnEnabled())
                                        Logger.Warn("CambiaDocCorpoFlgEvasVal fallita. Non è possibile effettuare questa operazione");
                                    break;
                                case "FlgIvaagincl":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGIVAAGINCL", riga.FlgIvaagincl);
                                    break;
                                case "FlgIvacomp":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGIVACOMP", riga.FlgIvacomp);
                                    break;
                                case "FlgIvandincl":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGIVANDINCL", riga.FlgIvandincl);
                                    break;
                                case "FlgIvaprincl":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGIVAPRINCL", riga.FlgIvaprincl);
                                    break;
                                case "FlgIvaverde":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGIVAVERDE", riga.FlgIvaverde);
                                    break;
                                case "FlgMovimacc":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGMOVIMACC", riga.FlgMovimacc);
                                    break;
                                case "FlgMovimdesc":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGMOVIMDESC", riga.FlgMovimdesc);
                                    break;
                                case "FlgMovimimp":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGMOVIMIMP", riga.FlgMovimimp);
                                    break;
                                case "FlgNocamb":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGNOCAMB", riga.FlgNocamb);
                                    break;
                                case "FlgNoprov":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGNOPROV", riga.FlgNoprov);
                                    // isNoAccountingMove follows FlgNoprov only when FlgNoprov is
                                    // among the changed names. With value 1, the commission
                                    // recalculation and publish below are skipped for this row. An
                                    // unchanged flag leaves it false, so commissions are
                                    // recalculated even when the stored flag is 1.
                                    isNoAccountingMove = riga.FlgNoprov == 1;
                                    break;
                                case "FlgOramin":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGORAMIN", riga.FlgOramin);
                                    break;
                                case "FlgPers":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGPERS", riga.FlgPers);
                                    break;
                                case "FlgPrscvar":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGPRSCVAR", riga.FlgPrscvar);
                                    break;
                                case "FlgQtacontr":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGQTACONTR", riga.FlgQtacontr);
                                    break;
                                case "FlgRitacc":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGRITACC", riga.FlgRitacc);
                                    break;
                                case "FlgRitenas":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGRITENAS", riga.FlgRitenas);
                                    break;
                                case "FlgSpdefile":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGSPDEFILE", riga.FlgSpdefile);
                                    break;
                                case "FlgStamgior":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGSTAMGIOR", riga.FlgStamgior);
                                    break;
                                case "FlgStampdist":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGSTAMPDIST", riga.FlgStampdist);
                                    break;
                                case "FlgStetic":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGSTETIC", riga.FlgStetic);
                                    break;
                                case "FlgStpart":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_FLGSTPART", riga.FlgStpart);
                                    break;
                                case "IdCo1a":
                                    boDoc.CambiaDocCorpoDivisione(riga.IdCo1a);
                                    break;
                                case "IdconfbaseCm12":
                                    boDoc.CambiaDocCorpoIDConfBase(riga.IdconfbaseCm12);
                                    break;
                                case "IddisbaPd95":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_IDDISBA_PD95", riga.IddisbaPd95);
                                    break;
                                case "Impnetscp":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_IMPNETSCP", riga.Impnetscp);
                                    break;
                                case "ImpnetscpVal":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_IMPNETSCP_VAL", riga.ImpnetscpVal);
                                    break;
                                case "Importo":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_IMPORTO", riga.Importo);
                                    break;
                                case "Importoiva":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_IMPORTOIVA", riga.Importoiva);
                                    break;
                                case "ImportoivaVal":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_IMPORTOIVA_VAL", riga.ImportoivaVal);
                                    break;
                                case "ImportoVal":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_IMPORTO_VAL", riga.ImportoVal);
                                    break;
                                case "Indaliqtipo":
                                    boDoc.CambiaDocCorpoIndAliqTipo(riga.Indaliqtipo);
                                    break;
                                case "Indcalcpre1":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDCALCPRE1", riga.Indcalcpre1);
                                    break;
                                case "Indcalcpre2":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDCALCPRE2", riga.Indcalcpre2);
                                    break;
                                case "Indcalcprecf":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDCALCPRECF", riga.Indcalcprecf);
                                    break;
                                case "Indcalcqta1":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDCALCQTA1", riga.Indcalcqta1);
                                    break;
                                case "Indcalcqta2":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDCALCQTA2", riga.Indcalcqta2);
                                    break;
                                case "Indcalcqtacf":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDCALCQTACF", riga.Indcalcqtacf);
                                    break;
                                case "Indcosvend":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDCOSVEND", riga.Indcosvend);
                                    break;
                                case "Inddbcong":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDDBCONG", riga.Inddbcong);
                                    break;
                                case "Indinizfine":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDINIZFINE", riga.Indinizfine);
                                    break;
                                case "Indlisacqven":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDLISACQVEN", riga.Indlisacqven);
                                    break;
                                case "Indlisfisso":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDLISFISSO", riga.Indlisfisso);
                                    break;
                                case "Indlisprior":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDLISPRIOR", riga.Indlisprior);
                                    break;
                                case "Indmaguntot":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDMAGUNTOT", riga.Indmaguntot);
                                    break;
                                case "Indmerceart62":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDMERCEART62", riga.Indmerceart62);
                                    break;
                                case "Indomadestriv":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDOMADESTRIV", riga.Indomadestriv);
                                    break;
                                case "Indorigfabb":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDORIGFABB", riga.Indorigfabb);
                                    break;
                                case "Indprovriga":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDPROVRIGA", riga.Indprovriga);
                                    break;
                                case "Indtipodati":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDTIPODATI", riga.Indtipodati);
                                    break;
                                case "Indtipoespkit":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDTIPOESPKIT", riga.Indtipoespkit);
                                    break;
                                case "Indtotaliz":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDTOTALIZ", riga.Indtotaliz);
                                    break;
                                case "Indvalorizdiba":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_INDVALORIZDIBA", riga.Indvalorizdiba);
                                    break;
                                case "Ivaag":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_IVAAG", riga.Ivaag);
                                    break;
                                case "Ivand":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_IVAND", riga.Ivand);
                                    break;
                                case "Ivapr":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_IVAPR", riga.Ivapr);
                                    break;
                                case "LineaFa05":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_LINEA_FA05", riga.LineaFa05);
                                    break;
                                case "Margimplorscp":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_MARGIMPLORSCP", riga.Margimplorscp);
                                    break;
                                case "Margimpnetscp":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_MARGIMPNETSCP", riga.Margimpnetscp);
                                    break;
                                case "Margmedlorscp":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_MARGMEDLORSCP", riga.Margmedlorscp);
                                    break;
                                case "Margmednetscp":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_MARGMEDNETSCP", riga.Margmednetscp);
                                    break;
                                case "Numlisfisso":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_NUMLISFISSO", riga.Numlisfisso);
                                    break;
                                case "Numlistcosvend":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_NUMLISTCOSVEND", riga.Numlistcosvend);
                                    break;
                                case "Numlistdiba":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_NUMLISTDIBA", riga.Numlistdiba);
                                    break;
                                case "Pesol":
                                    boDoc.CambiaDocCorpoPesoLordo(riga.Pesol);
                                    break;
                                case "Peson":
                                    boDoc.CambiaDocCorpoPesoNetto(riga.Peson);
                                    break;
                                case "Prezzo1iva":
                                    boDoc.CambiaDocCorpoPrezzo1Iva(riga.Prezzo1iva, false, false);
                                    break;
                                // Second send of Prezzo2 when it changed; the first came from the
                                // price block above.
                                case "Prezzo2":
                                    boDoc.CambiaDocCorpoPrezzo2(riga.Prezzo2, false, false);
                                    break;
                                case "Prezzo2iva":
                                    boDoc.CambiaDocCorpoPrezzo2Iva(riga.Prezzo2iva, false, false);
                                    break;
                                // Second send of Prezzocf when it changed; the first came from the
                                // price block above.
                                case "Prezzocf":
                                    boDoc.CambiaDocCorpoPrezzoCF(riga.Prezzocf, false, false);
                                    break;
                                case "Prezzocfiva":
                                    boDoc.CambiaDocCorpoPrezzoCFIva(riga.Prezzocfiva, false, false);
                                    break;
                                case "Profondita":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_PROFONDITA", riga.Profondita);
                                    break;
                                case "Progconfcomm":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_PROGCONFCOMM", riga.Progconfcomm);
                                    break;
                                case "Progpkit":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_PROGPKIT", riga.Progpkit);
                                    break;
                                case "Progvisuasta":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_PROGVISUASTA", riga.Progvisuasta);
                                    break;
                                case "Qtalib1":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_QTALIB1", riga.Qtalib1);
                                    break;
                                case "Qtalib2":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_QTALIB2", riga.Qtalib2);
                                    break;
                                case "Qtalib3":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_QTALIB3", riga.Qtalib3);
                                    break;
                                case "Qtalib4":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_QTALIB4", riga.Qtalib4);
                                    break;
                                case "Repartoreg":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_REPARTOREG", riga.Repartoreg);
                                    break;
                                case "StagioneMg5t":
                                    boDoc.CambiaDocCorpoStagione(riga.StagioneMg5t);
                                    break;
                                case "Svar1":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_SVAR1", riga.Svar1);
                                    break;
                                case "Svar2":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_SVAR2", riga.Svar2);
                                    break;
                                case "Tara":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_TARA", riga.Tara);
                                    break;
                                case "Um1":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_UM1", riga.Um1);
                                    break;
                                case "Um2":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_UM2", riga.Um2);
                                    break;
                                case "Umcapac":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_UMCAPAC", riga.Umcapac);
                                    break;
                                case "Umcf":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_UMCF", riga.Umcf);
                                    break;
                                case "Umpeso":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_UMPESO", riga.Umpeso);
                                    break;
                                case "Umvolume":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_UMVOLUME", riga.Umvolume);
                                    break;
                                case "Vallib1":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_VALLIB1", riga.Vallib1);
                                    break;
                                case "Vallib2":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_VALLIB2", riga.Vallib2);
                                    break;
                                case "Vallib3":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_VALLIB3", riga.Vallib3);
                                    break;
                                case "Vallib4":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_VALLIB4", riga.Vallib4);
                                    break;
                                case "ValutaCg08":
                                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_VALUTA_CG08", riga.ValutaCg08);
                                    break;
                                case "Volume":
                                    boDoc.CambiaDocCorpoVolume(riga.Volume);
                                    break;
                                // These names are applied by the dedicated blocks above or by the
                                // child publishes below, so the switch does nothing for them.
                                // Names here such as Ditta, NumReg, ProgrRiga and Progpadre are
                                // not sent by this method at all.
                                case "Cig":
                                case "CodartMg66":
                                case "CoddepcolMg58":
                                case "CoddepMg58":
                                case "Colli":
                                case "Cup":
                                case "Descart":
                                case "Ditta":
                                case "Do30Guid":
                                case "Estdescart":
                                case "Fatconv":
                                case "IdmediaCg99":
                                case "Indtipoomag":
                                case "Magimp":
                                case "Magper1":
                                case "Magper2":
                                case "NumReg":
                                case "NumregcolCo99":
                                case "OpzioneMg5e":
                                case "Prezzo1":
                                case "Progpadre":
                                case "ProgrRiga":
                                case "Pzconf":
                                case "Qta1":
                                case "Qta2":
                                case "Qtacf":
                                case "Scimp":
                                case "Scper1":
                                case "Scper2":
                                case "Scper3":
                                case "Scper4":
                                case "Scper5":
                                case "Scper6":
                                case "ArticoloMG":
                                case "CodIvaCO":
                                case "CodIvaCOEff":
                                case "EsclusioneSpesaMG":
                                case "EsclusioneSpesaMG2":
                                case "EsclusioneSpesaMG3":
                                case "EsclusioneSpesaMG4":
                                case "SpesaVariaMG":
                                case "TestoFissoMG":
                                case "StatoAttualeCO":
                                case "RigaRiferimenti":
                                case "RigaLotti":
                                case "RigaOrdine":
                                    break;
                                default:
                                    // A changed name with no case is only logged at debug level,
                                    // and its value never reaches the engine. A new entity
                                    // property therefore needs a case here to be saved.
                                    if (FrameworkServices.Logger.IsDebugEnabled())
                                        FrameworkServices.Logger.Debug("Attenzione proprietà di riga documento: {0} non gestita in salvataggio!!!", propName);
                                    break;
                            }
                        }

                        // The state object is checked only when it exists and is not Original. Of
                        // its changed names, only IdstatoCo4c has an effect.
                        if (riga.StatoAttualeCO != null && riga.StatoAttualeCO.State != State.Original)
                        {
                            foreach (string name in riga.StatoAttualeCO.GetModifiedProperties())
                            {
                                string s = name;
                                switch (s)
                                {
                                    case "IdstatoCo4c":
                                        // The new state id is converted to short, and a value
                                        // outside that range makes Convert.ToInt16 throw an
                                        // OverflowException.
                                        short idStato = Convert.ToInt16(riga.StatoAttualeCO.GetPropertyValue("IdstatoCo4c"));
                                        StatoManager statoManager = new StatoManager();
                                        //fa il settaggio del flusso
                                        statoManager.SetFlussoStato(riga, idStato, true);
                                        // Once a row's state flow has been set, the flag stays
                                        // true for every later row and is what the method returns.
                                        isStateChanged = true;
                                        break;
                                    default:
                                        break;
                                }
                            }
                        }

                        // Child data is published after all row fields and before the commit, in
                        // this order: Personalizzata, Estesa, Ordine, Ratei, Progetti,
                        // Provvigioni, COIN, Riferimenti and Lotti. Each helper receives the same
                        // boDoc.
                        InternalPublishRigaPersonalizzata(riga, boDoc);
                        InternalPublishRigaEstesa(riga, boDoc);
                        InternalPublishRigaOrdine(riga.RigaOrdine, boDoc);
                        InternalPublishRigaRatei(riga.DocumentoCorpoRateiMG, boDoc);
                        InternalPublishRigaProgetti(riga.DocumentoCorpoProgettiMG, boDoc);
                        if (!isNoAccountingMove)
                        {
                            // Rethemi 9042
                            // Rethemi 11423: E' stato riscontrato che se "Riferisci Imponibile a IVA di riferimento" NON è selezionata, la VEAC non corrisponde all'importo del documento
                            // Per workaround ricalcolo la provvigione dopo aver aggiornato l'IVA della riga e i prezzi
                            boDoc.RicalcolaImportiProvvigioni();
                            // InternalPublishRigaProvvigioni runs after
                            // RicalcolaImportiProvvigioni, and both are skipped together when
                            // isNoAccountingMove is true.
                            InternalPublishRigaProvvigioni(riga.DocumentoCorpoProvvigioniMG, boDoc);
                        }
                        InternalPublishRigaCOIN(riga.DocumentoCorpoCOINMG, boDoc);
                        InternalPublishRigheRiferimenti(riga, boDoc);
                        InternalPublishRigheLotti(riga.RigaLotti, boDoc);
                    }

                    // Type 2 rows only have their four description fields written straight to the
                    // record. The changed names are fetched again here, so this list is unsorted
                    // and lacks the names appended by the forced-price check, which only applies
                    // to type 0 rows.
                    if (indTipoRiga == 2)
                    {
                        List<string> modifiedPropertiesInternalComment = riga.GetModifiedProperties().ToList();
                        if (modifiedPropertiesInternalComment.Contains("Descart"))
                        {
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_DESCART", riga.Descart);
                        }
                        if (modifiedPropertiesInternalComment.Contains("Estdescart"))
                        {
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_ESTDESCART", riga.Estdescart);
                        }
                        if (modifiedPropertiesInternalComment.Contains("Descartl"))
                        {
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_DESCARTL", riga.Descartl);
                        }
                        if (modifiedPropertiesInternalComment.Contains("Estdescartl"))
                        {
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpo, "DO30_ESTDESCARTL", riga.Estdescartl);
                        }
                    }

                    // Commits the row only when it was added or selected in this iteration. A row
                    // left in its original state is not committed, though the follow-up steps
                    // below still run for it.
                    if (_isRowLoaded)
                        boDoc.UpdateDocCorpo(false, true, true, true, true, true, true);
                    
                    if (inAttOMagaz)
                    {
                        // Follow-up for an Indtipoomag changed to above zero. The fixed-text code
                        // comes from the data layer for this row and the text for the row's Ditta.
                        // A row is added only when both are non-empty.
                        string codeFixText = CurrentTypedDal.GetCodeFixText(riga);
                        if (!string.IsNullOrEmpty(codeFixText))
                        {
                            // The text itself is fetched only to check that it is non-empty; the
                            // new row receives the code through CambiaDocCorpoTestoFix, not the
                            // text.
                            string fixText = CurrentTypedDal.GetFixText((int)riga.Ditta, codeFixText);
                            if (!string.IsNullOrEmpty(fixText))
                            {
                                // The added fixed-text row gets display position 0 and true as
                                // fourth argument. It is committed with a shorter set of true
                                // flags than the main row.
                                boDoc.AddNewDocCorpo(false, 0, 0, true);
                                boDoc.CambiaDocCorpoTestoFix(codeFixText);
                                boDoc.UpdateDocCorpo(false, true, false, false, false, false, false);
                            }
                        }
                        inAttOMagaz = false;
                    }

                    // Explosion requires both IndEspldist and IndTipoespl of the document type's
                    // settings to be above zero. A row whose own FlgEspldist is above zero is not
                    // exploded.
                    bool isToExplode = ((entity.AnagraficaDocumentoDittaMG.IndEspldist > 0) && (entity.AnagraficaDocumentoDittaMG.IndTipoespl > 0));
                    bool isToExplodeState = riga.FlgEspldist > 0;

                    // The display position and a bookmark of the engine's current corpo record are
                    // read after the commit and any fixed-text row, and are passed to
                    // EsplodiProdottoKit.
                    long progVisualizzata = Convert.ToInt64(boDoc.GetFieldValue(RecordsetType.DocumentoCorpo, "DO30_PROGVISUASTA"));
                    object bookMarkRecord = boDoc.GetBookmark(RecordsetType.DocumentoCorpo);

                    // Only type 0 rows are exploded, and only when the type settings allow it and
                    // the row's own flag is not set.
                    if (indTipoRiga == 0)
                    {
                        if (isToExplode && !isToExplodeState)
                        {
                            boDoc.EsplodiProdottoKit(bookMarkRecord, progVisualizzata, false);
                        }
                    }

                    // A newly added type 0 row may get an extra expense row right after it. This
                    // needs CliforCg44, TipocfCg44 and the row's CodartMg66 all set.
                    if (indTipoRiga == 0 && riga.InternalState == State.Added)
                    {
                        if (entity.CliforCg44 != null && entity.TipocfCg44 != null && riga.CodartMg66 != null)
                        {
                            byte omaggio;
                            string codiceSpesa = string.Empty;
                            // omaggio starts at 255 and codiceSpesa empty. The check below treats
                            // either value left unchanged by GetCodiceSpesa as no result.
                            omaggio = 255;
                            CurrentTypedDal.GetCodiceSpesa((int)riga.Ditta,
                                                           (int)entity.TipocfCg44.Value,
                                                           riga.CodartMg66,
                                                           ref omaggio,
                                                           ref codiceSpesa);

                            // The expense row is added only for a non-empty code and an omaggio
                            // from 1 to 254. Examples: omaggio 1 with Qta1 12 gives quantity 1,
                            // and omaggio 2 gives quantity 12, copied from the row. omaggio 0 or
                            // 255, or an empty code, adds nothing.
                            if (codiceSpesa != string.Empty && omaggio != 255 && omaggio > 0)
                            {
                                int oldProgVis = Convert.ToInt32(boDoc.GetFieldValue(RecordsetType.DocumentoCorpo, "DO30_PROGVISUASTA"));
                                // The new row is placed one display position after the current
                                // record; for example, DO30_PROGVISUASTA 10 gives 11.
                                int newRow = oldProgVis + 1;
                                decimal qta1 = (omaggio == 1) ? 1 : riga.Qta1;
                                boDoc.AddNewDocCorpo(false, 0, newRow, true);
                                // The expense code is set first, then the quantity, and the row is
                                // committed with its own set of flags.
                                boDoc.CambiaDocCorpoCodSpesa(codiceSpesa, true);
                                boDoc.CambiaDocCorpoQta1(qta1, true, false, false);
                                boDoc.UpdateDocCorpo(false, true, false, true, true, false, false);
                            }
                        }
                    }
                }

                // Totals are updated once, after every row has been published, and then recomputed
                // from the corpo rows with all six options on. The recalculation therefore runs
                // over every row this method added, including fixed-text, kit and expense rows.
                boDoc.UpdateDocTotali();
                boDoc.RicalcolaTotaliDaRigheCorpo(true, true, true, true, true, true);

                // Returns the caller's flag, turned true if any row's state flow was set above.
                return isStateChanged;
            }
    }
}
