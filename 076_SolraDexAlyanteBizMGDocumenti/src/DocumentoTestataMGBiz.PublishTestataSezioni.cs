/*
 * Copies the changed parts of a document header entity onto the recordsets held by an
 * IDocumentoService: order data, agents, accompanying data, project data and accrual data. Each
 * method follows the same pattern. It first makes sure the target recordset has a row to write to,
 * calling an AddNew method with false when the recordset is empty and with true when a row exists
 * and the entity is Modified. It then writes only the property names the entity reports as
 * modified, either through a dedicated Cambia call on boDoc or through SetFieldValue with a column
 * name. The methods share no state other than the boDoc passed in.
 */
namespace SolraDex.Alyante.Biz.MG_Documenti
{
	using System;
	using System.Linq;
	using SolraDex.AlyCE.Biz;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.Protocol;
	using SolraDex.AlyCE.Services;
	using SolraDex.AlyCE.Shared.ComponentModel;
	using SolraDex.Alyante.CO_Extendibility;
	using SolraDex.Alyante.CO_TabelleModulo;
	using SolraDex.Alyante.MG_Documenti;
	using SolraDex.Alyante.MG_TabelleModulo;

    using SolraDex.AlyCE.Dal;

	
	public partial class DocumentoTestataMGBiz 
	{
		
		/// <summary>
		/// Writes the order section of the header to the TestataOrdini recordset, touching only the
		/// properties reported as modified.
		/// </summary>
		private void InternalPublishTestataOrdini(DocumentoTestataOrdiniMG testaOrdini, IDocumentoService boDoc)
		{
			// A null section writes nothing and creates no row.
			if (testaOrdini != null)
			{
				// With a count of 0, AddNewDocTesOrd(false) runs. With a count of 1 and a Modified
				// entity, AddNewDocTesOrd(true) runs. With a count of 1 and any other state, no
				// AddNew call is made, but the loop below still writes the modified properties.
				var add = boDoc.GetRecordCount(RecordsetType.TestataOrdini) == 0;
				if (add)
				{
					boDoc.AddNewDocTesOrd(false);
				}
				else
				{
					if (testaOrdini.InternalState == State.Modified)
					{
						boDoc.AddNewDocTesOrd(true);
					}
				}

				// Each modified name is matched against a fixed set of property names, so adding a
				// property to the entity also needs a case here or it falls to the default branch.
				foreach (var name in testaOrdini.GetModifiedProperties())
				{
					switch (name)
					{
						// The three delivery dates go through dedicated Cambia methods, each with
						// false as its second argument. Flags, tolerance days, priority and types
						// are written straight to DO18_ columns.
						case ("Datacons"):
						boDoc.CambiaDocTesOrdDataCons(testaOrdini.Datacons, false);
						break;
						case ("Dataconsint"):
						boDoc.CambiaDocTesOrdDataConsInt(testaOrdini.Dataconsint, false);
						break;
						case ("Dataconsorig"):
						boDoc.CambiaDocTesOrdDataConsOrig(testaOrdini.Dataconsorig, false);
						break;
						case("FlgConfrit"):
						boDoc.SetFieldValue(RecordsetType.TestataOrdini, "DO18_FLGCONFRIT", testaOrdini.FlgConfrit);
						break;
						case("FlgEvastot"):
						boDoc.SetFieldValue(RecordsetType.TestataOrdini, "DO18_FLGEVASTOT", testaOrdini.FlgEvastot);
						break;
						case("FlgNoevasparz"):
						boDoc.SetFieldValue(RecordsetType.TestataOrdini, "DO18_FLGNOEVASPARZ", testaOrdini.FlgNoevasparz);
						break;
						case("FlgNonann"):
						boDoc.SetFieldValue(RecordsetType.TestataOrdini, "DO18_FLGNONANN", testaOrdini.FlgNonann);
						break;
						case("FlgNonpiuev"):
						boDoc.SetFieldValue(RecordsetType.TestataOrdini, "DO18_FLGNONPIUEV", testaOrdini.FlgNonpiuev);
						break;
						case("FlgRicpreev"):
						boDoc.SetFieldValue(RecordsetType.TestataOrdini, "DO18_FLGRICPREEV", testaOrdini.FlgRicpreev);
						break;
						case("Ggtollercons"):
						boDoc.SetFieldValue(RecordsetType.TestataOrdini, "DO18_GGTOLLERCONS", testaOrdini.Ggtollercons);
						break;
						case("Priorita"):
						boDoc.SetFieldValue(RecordsetType.TestataOrdini, "DO18_PRIORITA", testaOrdini.Priorita);
						break;
						case("Tipoinoltro"):
						boDoc.SetFieldValue(RecordsetType.TestataOrdini, "DO18_TIPOINOLTRO", testaOrdini.Tipoinoltro);
						break;
						case("Tipoordine"):
						boDoc.SetFieldValue(RecordsetType.TestataOrdini, "DO18_TIPOORDINE", testaOrdini.Tipoordine);
						break;
						// DittaCg18 and NumregCo99 are skipped without writing or logging.
						case("DittaCg18"):
						break;
						case("NumregCo99"):
						break;
						// Any unlisted name is not saved and raises no error. It is only logged,
						// and only when debug logging is enabled.
						default:
							if(FrameworkServices.Logger.IsDebugEnabled()) 
							{
							  FrameworkServices.Logger.Debug("Attenzione proprietà di documento testata ordini: {0} non gestita in salvataggio!!!", name);
							}
						break;								
					}
				}
			}
		}

		/// <summary>
		/// Writes the header agent rows to the DocAgenti recordset, adding or matching one
		/// recordset row per agent in the entity collection.
		/// </summary>
		private void InternalPublishTestataAgenti(DocumentoTestataMG entity, IDocumentoService boDoc)
		{
			// When EsclusioneAgentiMultipli has a non-zero value, every agent gets
			// AddNewDocTesAgenti(false) with no lookup of existing rows. A null or zero value
			// takes the lookup branch below.
			if (entity.EsclusioneAgentiMultipli.HasValue && entity.EsclusioneAgentiMultipli.Value != 0)
			{
                foreach (var rigaAgenti in entity.DocumentoTestataAgentiMG)
                {
                    boDoc.AddNewDocTesAgenti(false);

                    InternalPublishTestataAgenti_SetValues(boDoc, rigaAgenti);
                }
			}
			else
			{
                foreach (var rigaAgenti in entity.DocumentoTestataAgentiMG)
                {
                    // The filter is built by interpolating the agent id. For example, id 5 gives
                    // "DO29_IDAGENTE_MG17 = 5". If a match exists, RecordsetFind positions the
                    // recordset on it before AddNewDocTesAgenti(true).
                    if (boDoc.RecordsetRecordExists(RecordsetType.DocAgenti, $"DO29_IDAGENTE_MG17 = {rigaAgenti.IdagenteMg17}"))
                    {
                        boDoc.RecordsetFind(RecordsetType.DocAgenti, $"DO29_IDAGENTE_MG17 = {rigaAgenti.IdagenteMg17}");

                        boDoc.AddNewDocTesAgenti(true);
                    }
                    else
                    {
                        // When no row carries this agent id, the agent gets
                        // AddNewDocTesAgenti(false), as in the first branch.
                        boDoc.AddNewDocTesAgenti(false);
                    }

                    InternalPublishTestataAgenti_SetValues(boDoc, rigaAgenti);
                }
			}
        }

        /// <summary>
        /// Applies one agent row's modified values to the current DocAgenti row. The agent id and
        /// the commission percentage go first through dedicated calls, then three flag and
        /// indicator columns follow.
        /// </summary>
        private static void InternalPublishTestataAgenti_SetValues(IDocumentoService boDoc, DocumentoTestataAgentiMG rigaAgenti)
        {
            var modifiedProperties = rigaAgenti.GetModifiedProperties();
            if (modifiedProperties.Contains("IdagenteMg17"))
            {
                boDoc.CambiaDocTestataIdAgente(rigaAgenti.IdagenteMg17, false, true);
            }

            if (modifiedProperties.Contains("Perprov"))
            {
                boDoc.CambiaDocTestataPercentualeProvvigioni(rigaAgenti.Perprov, true);
            }

            // The modified names are fetched again and copied with ToList, so the loop walks a
            // fixed list. Names other than the three below are ignored, and unlike the other
            // sections nothing is logged.
            foreach (var name in rigaAgenti.GetModifiedProperties().ToList())
            {
                switch (name)
                {
                    case ("FlgAgerifer"):
                        boDoc.SetFieldValue(RecordsetType.DocAgenti, "DO29_FLGAGERIFER", rigaAgenti.FlgAgerifer);
                    break;
                    case ("IndModcalc"):
                        boDoc.SetFieldValue(RecordsetType.DocAgenti, "DO29_INDMODCALC", rigaAgenti.IndModcalc);
                    break;
                    case ("IndRegprov"):
                        boDoc.SetFieldValue(RecordsetType.DocAgenti, "DO29_INDREGPROV", rigaAgenti.IndRegprov);
                    break;
                }
            }
        }

        /// <summary>
        /// Writes the accompanying data section to the DatiAccomp recordset, using the same
        /// row-preparation rule as the order section.
        /// </summary>
        private void InternalPublishTestataDatiAccompagnamento(DocumentoDatiAccompagnamentoMG datiAccompagnamento, IDocumentoService boDoc)
		{
			// A null section writes nothing and creates no row.
			if (datiAccompagnamento != null)
			{
				var add = boDoc.GetRecordCount(RecordsetType.DatiAccomp) == 0;
				if (add)
				{
					boDoc.AddNewDocDatiAcc(false);
				}
				else
				{
					if (datiAccompagnamento.InternalState == State.Modified)
					{
						boDoc.AddNewDocDatiAcc(true);
					}
				}

                // Both carriers and the goods appearance code are applied before the loop. Their
                // case labels further down do nothing, so these values are written only once.
                var modifiedProperties = datiAccompagnamento.GetModifiedProperties();
                if (modifiedProperties.Contains("Vettore1Mg14"))
                {
                    boDoc.CambiaDocDatiAccVettore1(datiAccompagnamento.Vettore1Mg14);
                }
                if (modifiedProperties.Contains("Vettore2Mg14"))
                {
                    boDoc.CambiaDocDatiAccVettore2(datiAccompagnamento.Vettore2Mg14);
                }
                if (modifiedProperties.Contains("CodAspettoMg99"))
                {
                    boDoc.CambiaDocDatiAccAspetto(datiAccompagnamento.CodAspettoMg99, false);
                }

                // Codes for transport reason, packaging, port and shipping type use dedicated
                // Cambia calls. Most dates, times, plates and units are written straight to DO14_
                // columns.
                foreach (var name in datiAccompagnamento.GetModifiedProperties())
				{
					switch (name)
					{
						case ("CodCautraspMg13"):
						boDoc.CambiaDocDatiAccCausaleTrasporto(datiAccompagnamento.CodCautraspMg13, false);
						break;
						case ("CodImballoMg95"):
						boDoc.CambiaDocDatiAccImballo(datiAccompagnamento.CodImballoMg95, false);
						break;
						case ("CodPortoMg91"):
						boDoc.CambiaDocDatiAccPorto(datiAccompagnamento.CodPortoMg91, false);
						break;
						case ("CodTipospedMg93"):
						boDoc.CambiaDocDatiAccTipoSpedizione(datiAccompagnamento.CodTipospedMg93, false);
						break;
						case ("Datainiztrasp"):
						boDoc.SetFieldValue(RecordsetType.DatiAccomp, "DO14_DATAINIZTRASP", datiAccompagnamento.Datainiztrasp);
						break;
						case ("Dataritvet1"):
						boDoc.SetFieldValue(RecordsetType.DatiAccomp, "DO14_DATARITVET1", datiAccompagnamento.Dataritvet1);
						break;
						case ("Dataritvet2"):
						boDoc.SetFieldValue(RecordsetType.DatiAccomp, "DO14_DATARITVET2", datiAccompagnamento.Dataritvet2);
						break;
						case ("Descaspetto"):
						boDoc.SetFieldValue(RecordsetType.DatiAccomp, "DO14_DESCASPETTO", datiAccompagnamento.Descaspetto);
						break;
						case ("Descrlettint"):
						boDoc.SetFieldValue(RecordsetType.DatiAccomp, "DO14_DESCRLETTINT", datiAccompagnamento.Descrlettint);
						break;
						case ("Orainiziotrasp"):
						boDoc.SetFieldValue(RecordsetType.DatiAccomp, "DO14_ORAINIZIOTRASP", datiAccompagnamento.Orainiziotrasp);
						break;
						case ("Oraritvet1"):
						boDoc.SetFieldValue(RecordsetType.DatiAccomp, "DO14_ORARITVET1", datiAccompagnamento.Oraritvet1);
						break;
						case ("Oraritvet2"):
						boDoc.SetFieldValue(RecordsetType.DatiAccomp, "DO14_ORARITVET2", datiAccompagnamento.Oraritvet2);
						break;
						// Gross weight, net weight, parcel count and volume go through dedicated
						// Cambia calls rather than SetFieldValue.
						case ("Pesolordo"):
						boDoc.CambiaDocDatiAccTotalePesoLordo(datiAccompagnamento.Pesolordo);
						break;
						case ("Pesonetto"):
						boDoc.CambiaDocDatiAccTotalePesoNetto(datiAccompagnamento.Pesonetto);
						break;
						case ("SpedizMg15"):
						boDoc.SetFieldValue(RecordsetType.DatiAccomp, "DO14_SPEDIZ_MG15", datiAccompagnamento.SpedizMg15);
						break;
						case ("Targarim1"):
						boDoc.SetFieldValue(RecordsetType.DatiAccomp, "DO14_TARGARIM1", datiAccompagnamento.Targarim1);
						break;
						case ("Targarim2"):
						boDoc.SetFieldValue(RecordsetType.DatiAccomp, "DO14_TARGARIM2", datiAccompagnamento.Targarim2);
						break;
						case ("Targavet1"):
						boDoc.SetFieldValue(RecordsetType.DatiAccomp, "DO14_TARGAVET1", datiAccompagnamento.Targavet1);
						break;
						case ("Targavet2"):
						boDoc.SetFieldValue(RecordsetType.DatiAccomp, "DO14_TARGAVET2", datiAccompagnamento.Targavet2);
						break;
						case ("Totcolli"):
						boDoc.CambiaDocDatiAccTotaleColli(datiAccompagnamento.Totcolli);
						break;
						case ("Umpeso"):
						boDoc.SetFieldValue(RecordsetType.DatiAccomp, "DO14_UMPESO", datiAccompagnamento.Umpeso);
						break;
						case ("Umvolume"):
						boDoc.SetFieldValue(RecordsetType.DatiAccomp, "DO14_UMVOLUME", datiAccompagnamento.Umvolume);
						break;
						case ("Volume"):
						boDoc.CambiaDocDatiAccTotaleVolume(datiAccompagnamento.Volume);
						break;
						// These names are either applied above or not written at all. They are
						// listed so they do not reach the debug message in the default branch.
						case ("CodAspettoMg99"):
						break;
						case ("DittaCg18"):
						break;
						case ("NumregCo99"):
						break;
						case ("Vettore1Mg14"):
						break;
						case ("Vettore2Mg14"):
						break;
						// Any unlisted name is not saved and raises no error. It is only logged,
						// and only when debug logging is enabled.
						default:
							if(FrameworkServices.Logger.IsDebugEnabled()) 
							{
								FrameworkServices.Logger.Debug("Attenzione proprietà di documento dati accompagnamento: {0} non gestita in salvataggio!!!", name);
							}
						break;								
					}
				}
			}
		}

		/// <summary>
		/// Writes the project section to the DatiProgetto recordset. The row is prepared the same
		/// way as the other sections, then each changed field is sent through its own dedicated
		/// Cambia call.
		/// </summary>
		private void InternalPublishTestataProgetti(DocumentoTestataProgettiMG datiTestataProgetti, IDocumentoService boDoc)
		{
			if (datiTestataProgetti != null)
			{
				var add = boDoc.GetRecordCount(RecordsetType.DatiProgetto) == 0;
				if (add)
				{
					boDoc.AddNewDocTestaProge(false);
				}
				else
				{
					if (datiTestataProgetti.InternalState == State.Modified)
					{
						boDoc.AddNewDocTestaProge(true);
					}
				}

				// There is no name loop here. Modified properties not tested below are neither
				// written nor logged.
				var modifiedProperties = datiTestataProgetti.GetModifiedProperties();
                // The non-short-circuit | evaluates both Contains checks, and a change to either
                // the code or the sub-code sends the pair together. For example, if only
                // CodSprogetto changed, the call carries the current CodProgetto with the new
                // CodSprogetto.
                if (modifiedProperties.Contains("CodProgetto") | modifiedProperties.Contains("CodSprogetto"))
				{
					boDoc.CambiaDocTestaProgeProgetto(datiTestataProgetti.CodProgetto, datiTestataProgetti.CodSprogetto, false, false, false);
                }
                // The linked project and its sub-code are sent as a pair in the same way.
                if (modifiedProperties.Contains("CodProgcol") | modifiedProperties.Contains("CodSprogcol"))
                {
					boDoc.CambiaDocTestaProgeProgettoColl(datiTestataProgetti.CodProgcol, datiTestataProgetti.CodSprogcol, true);
                }
                if (modifiedProperties.Contains("NodorifPd0c"))
                {
					boDoc.CambiaDocTestaProgeNodoRif(datiTestataProgetti.NodorifPd0c, true, true, true);
                }
				if (modifiedProperties.Contains("NodorifcolPd0c"))
                {
                    boDoc.CambiaDocTestaProgeNodoRifCol(datiTestataProgetti.NodorifcolPd0c, true);
                }
				// The trigger is only CodCommessa, but the call also passes the current
				// CodScommessa. A change to CodScommessa alone causes no call.
				if (modifiedProperties.Contains("CodCommessa"))
                {
                    boDoc.CambiaDocTestaProgeCommessa(datiTestataProgetti.CodCommessa, datiTestataProgetti.CodScommessa, true, true);
                }
				if (modifiedProperties.Contains("CodDipPd06"))
                {
                    boDoc.CambiaDocTestaProgeDipendente(datiTestataProgetti.CodDipPd06, true, true);
                }
				if (modifiedProperties.Contains("CausmgoMgfo"))
                {
                    boDoc.CambiaDocTestaProgeCausaleMGO(datiTestataProgetti.CausmgoMgfo);
                }
			}
		}

		/// <summary>
		/// Writes the accrual and deferral section to the DatiRateiRiscontiVariazioni recordset,
		/// using the same row-preparation rule as the other sections.
		/// </summary>
		private void InternalPublishTestataRatei(DocumentoTestataRateiMG datiTestataRatei, IDocumentoService boDoc)
		{
			if (datiTestataRatei != null)
			{
				var add = boDoc.GetRecordCount(RecordsetType.DatiRateiRiscontiVariazioni) == 0;
				if (add)
				{
					boDoc.AddNewDocTestaRatei(false);
				}
				else
				{
					if (datiTestataRatei.InternalState == State.Modified)
					{
						boDoc.AddNewDocTestaRatei(true);
					}
				}

				// The start, end and manual VAT competence dates go through dedicated calls before
				// the loop, which handles the remaining columns.
				var modifiedProperties = datiTestataRatei.GetModifiedProperties();
                if (modifiedProperties.Contains("Dadatacomp"))
                {
					boDoc.CambiaDocTestaRateiDataInizioCompetenza(datiTestataRatei.Dadatacomp);
				}
                if (modifiedProperties.Contains("Adatacomp"))
                {
					boDoc.CambiaDocTestaRateiDataFineCompetenza(datiTestataRatei.Adatacomp);
                }
                if (modifiedProperties.Contains("Datacompivaman"))
                {
					boDoc.CambiaDocTestaRateiDataCompetenzaIVAManuale(datiTestataRatei.Datacompivaman);
				}

				// The same list of names is reused. Only the six DO23_ columns below are written,
				// and any other name is ignored without logging.
				foreach (var name in modifiedProperties)
				{
					switch (name)
					{
						case ("Contopar"):
						boDoc.SetFieldValue(RecordsetType.DatiRateiRiscontiVariazioni, "DO23_CONTOPAR", datiTestataRatei.Contopar);
						break;
						case ("Dataregesinc"):
						boDoc.SetFieldValue(RecordsetType.DatiRateiRiscontiVariazioni, "DO23_DATAREGESINC", datiTestataRatei.Dataregesinc);
						break;
						case ("Dataregesprec"):
						boDoc.SetFieldValue(RecordsetType.DatiRateiRiscontiVariazioni, "DO23_DATAREGESPREC", datiTestataRatei.Dataregesprec);
						break;
						case ("FlgDaav"):
						boDoc.SetFieldValue(RecordsetType.DatiRateiRiscontiVariazioni, "DO23_FLGDAAV", datiTestataRatei.FlgDaav);
						break;
						case ("FlgDisatcoge"):
						boDoc.SetFieldValue(RecordsetType.DatiRateiRiscontiVariazioni, "DO23_FLGDISATCOGE", datiTestataRatei.FlgDisatcoge);
						break;
						case ("IndTipocomp"):
						boDoc.SetFieldValue(RecordsetType.DatiRateiRiscontiVariazioni, "DO23_INDTIPOCOMP", datiTestataRatei.IndTipocomp);
						break;
					}
				}
			}
		}
    }
}
