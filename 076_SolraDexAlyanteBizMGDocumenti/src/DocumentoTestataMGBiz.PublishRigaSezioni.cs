/*
 * Copies the changed values of four optional body-row sections (order, project, COIN and Ratei)
 * onto the matching recordsets of an IDocumentoService, as part of DocumentoTestataMGBiz. Each
 * method takes a section object that carries an InternalState and a list of modified property
 * names. It first positions or creates the target row on the service. It then writes only the
 * properties reported by GetModifiedProperties, either through SetFieldValue with a column name or
 * through a dedicated Cambia… call. The order, project and Ratei methods share the _isRowLoaded
 * flag, so while it stays true the body row is not reopened with ModifyDocCorpo, whichever section
 * arrived first. The COIN method instead finds its row by searching DocCorpoCoin on DO53_PROGRIGA;
 * in every method a null section does nothing.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.Linq;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.Alyante.MG;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.Alyante.MG_TabelleModulo.TabelleModulo;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.LongOperation;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared;
using SolraDex.Alyante.CO;

namespace SolraDex.Alyante.Biz.MG_Documenti
{
    public partial class DocumentoTestataMGBiz
    {
        /// <summary>
        /// Publishes the order section of one body row onto the DocCorpo recordset in three steps:
        /// position the row, call AddNewDocCorpoOrd if the section is new, then write one field per
        /// modified property.
        /// </summary>
        private void InternalPublishRigaOrdine(DocumentoCorpoOrdineMG rigaOrdine, IDocumentoService boDoc)
        {
            if (rigaOrdine != null)
            {
                // Only Modified or Added sections open the row. A section in any other state skips
                // positioning but still walks its modified properties below, writing onto whatever
                // row the service currently has.
                if (rigaOrdine.InternalState == State.Modified || rigaOrdine.InternalState == State.Added)
                {
                    // _isRowLoaded is shared with the project and Ratei methods. If one of them
                    // already opened the row, ModifyDocCorpo is skipped here, and none of these
                    // methods ever sets the flag back to false.
                    if (!_isRowLoaded)
                    {
                        // Convert.ToInt32 narrows ProgRiga for ModifyDocCorpo, so a value outside
                        // the Int32 range throws an OverflowException instead of opening a row.
                        boDoc.ModifyDocCorpo(Convert.ToInt32(rigaOrdine.ProgRiga), true, false);
                        _isRowLoaded = true;
                    }
                }
                // This runs after positioning, so a new order section is only created once the
                // body row is current.
                if (rigaOrdine.InternalState == State.Added)
                {
                    boDoc.AddNewDocCorpoOrd(false);
                }

                // Writes happen in the order GetModifiedProperties returns the names. A name with
                // no case below is silently ignored.
                foreach (var propertyName in rigaOrdine.GetModifiedProperties())
                {
                    switch (propertyName)
                    {
                        // Most cases copy the value as is into a DO31_ column named after the
                        // property, for example CodPiano goes to DO31_CODPIANO.
                        case nameof(DocumentoCorpoOrdineMG.CodPiano):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_CODPIANO", rigaOrdine.CodPiano);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.CodTraclegdb):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_CODTRACLEGDB", rigaOrdine.CodTraclegdb);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.CodTraclegwbs):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_CODTRACLEGWBS", rigaOrdine.CodTraclegwbs);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Collicons):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_COLLICONS", rigaOrdine.Collicons);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Collitrasfddtcl):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_COLLITRASFDDTCL", rigaOrdine.Collitrasfddtcl);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Collitrasfp):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_COLLITRASFP", rigaOrdine.Collitrasfp);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.ContpcarPd79):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_CONTPCAR_PD79", rigaOrdine.ContpcarPd79);
                            break;
                        // Datacons, Dataconsint and Dataconsorig are not written as raw columns.
                        // Each goes through its own CambiaDocCorpoOrd… service call, which
                        // receives only the new value.
                        case nameof(DocumentoCorpoOrdineMG.Datacons):
                            boDoc.CambiaDocCorpoOrdDataCons(rigaOrdine.Datacons);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Dataconsint):
                            boDoc.CambiaDocCorpoOrdDataConsInt(rigaOrdine.Dataconsint);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Dataconsorig):
                            boDoc.CambiaDocCorpoOrdDataConsOrig(rigaOrdine.Dataconsorig);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Datafineoap):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_DATAFINEOAP", rigaOrdine.Datafineoap);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Datainizlav):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_DATAINIZLAV", rigaOrdine.Datainizlav);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Datainizoap):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_DATAINIZOAP", rigaOrdine.Datainizoap);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Datalancio):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_DATALANCIO", rigaOrdine.Datalancio);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Datapianif):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_DATAPIANIF", rigaOrdine.Datapianif);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.FlgConsconf):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_FLGCONSCONF", rigaOrdine.FlgConsconf);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.FlgNoevasparz):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_FLGNOEVASPARZ", rigaOrdine.FlgNoevasparz);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.FlgNonpiuev):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_FLGNONPIUEV", rigaOrdine.FlgNonpiuev);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.FlgNosugg):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_FLGNOSUGG", rigaOrdine.FlgNosugg);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.FlgRicpreev):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_FLGRICPREEV", rigaOrdine.FlgRicpreev);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.FlgSospriga):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_FLGSOSPRIGA", rigaOrdine.FlgSospriga);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Ggtollercons):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_GGTOLLERCONS", rigaOrdine.Ggtollercons);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.IndEvasdescsp):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_INDEVASDESCSP", rigaOrdine.IndEvasdescsp);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.IndStatocons):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_INDSTATOCONS", rigaOrdine.IndStatocons);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.IndStatodescsp):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_INDSTATODESCSP", rigaOrdine.IndStatodescsp);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Numpiano):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_NUMPIANO", rigaOrdine.Numpiano);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.NumpropPd39):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_NUMPROP_PD39", rigaOrdine.NumpropPd39);
                            break;
                        // For a row that is not Added, a changed ProgRiga reaches the break
                        // without any write, so the stored value is kept.
                        case nameof(DocumentoCorpoOrdineMG.ProgRiga):
                            if (rigaOrdine.InternalState == State.Added)
                            {
                                //Il CORPO sulla riga di ordine ha un valore del PROGRIGA basato su una 
                                //sequence all'interno del DB... 
                                //quindi questo valore va BLOCCATO in update (altrimento crasha!)
                                boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_PROGRIGA", rigaOrdine.ProgRiga);
                            }
                            break;
                        case nameof(DocumentoCorpoOrdineMG.ProgRigpiaPd80):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_PROGRIGPIA_PD80", rigaOrdine.ProgRigpiaPd80);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Qta1cons):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_QTA1CONS", rigaOrdine.Qta1cons);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Qta1lanc):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_QTA1LANC", rigaOrdine.Qta1lanc);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Qta1prel):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_QTA1PREL", rigaOrdine.Qta1prel);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Qta1trasfddtcl):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_QTA1TRASFDDTCL", rigaOrdine.Qta1trasfddtcl);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Qta1trasfp):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_QTA1TRASFP", rigaOrdine.Qta1trasfp);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Qta2cons):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_QTA2CONS", rigaOrdine.Qta2cons);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Qta2lanc):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_QTA2LANC", rigaOrdine.Qta2lanc);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Qta2prel):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_QTA2PREL", rigaOrdine.Qta2prel);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Qta2trasfddtcl):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_QTA2TRASFDDTCL", rigaOrdine.Qta2trasfddtcl);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Qta2trasfp):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_QTA2TRASFP", rigaOrdine.Qta2trasfp);
                            break;
                        case nameof(DocumentoCorpoOrdineMG.Valorecons):
                            boDoc.SetFieldValue(RecordsetType.DocCorpo, "DO31_VALORECONS", rigaOrdine.Valorecons);
                            break;
                    }
                }
            }
        }

        /// <summary>
        /// Publishes the project section onto DocCorpoProge, positioning the row and handling Added
        /// the same way as the order method. Grouped changes are applied through dedicated service
        /// calls before the per-field switch.
        /// </summary>
        private void InternalPublishRigaProgetti(DocumentoCorpoProgettiMG datiRigaProgetti, IDocumentoService boDoc)
        {
            if (datiRigaProgetti != null)
            {
                if (datiRigaProgetti.InternalState == State.Modified || datiRigaProgetti.InternalState == State.Added)
                {
                    // This is the same shared flag, so if the order or Ratei section already
                    // opened this row, the ModifyDocCorpo call is skipped.
                    if (!_isRowLoaded)
                    {
                        boDoc.ModifyDocCorpo(Convert.ToInt32(datiRigaProgetti.ProgRiga), true, false);
                        _isRowLoaded = true;
                    }
                }
                if (datiRigaProgetti.InternalState == State.Added)
                {
                    boDoc.AddNewDocCorpoProge(false);
                }

                var listPropsModificate = datiRigaProgetti.GetModifiedProperties();

                // A change to either code of the pair sends both current values in one
                // CambiaDocCorpoProgeProgetto call. For example, if only CodSprogetto changed,
                // CodProgetto is still passed with its present value. The single | evaluates both
                // Contains calls, which gives the same result as ||.
                if (listPropsModificate.Contains(nameof(DocumentoCorpoProgettiMG.CodProgetto)) |
                    listPropsModificate.Contains(nameof(DocumentoCorpoProgettiMG.CodSprogetto)))
                {
                    boDoc.CambiaDocCorpoProgeProgetto(datiRigaProgetti.CodProgetto, datiRigaProgetti.CodSprogetto, true);
                }

                // The commessa pair follows the same rule, and it always runs after the project
                // pair whatever order the modified list has.
                if (listPropsModificate.Contains(nameof(DocumentoCorpoProgettiMG.CodCommessa)) |
                    listPropsModificate.Contains(nameof(DocumentoCorpoProgettiMG.CodScommessa)))
                {
                    boDoc.CambiaDocCorpoProgeCommessa(datiRigaProgetti.CodCommessa, datiRigaProgetti.CodScommessa, true);
                }

                // Each of these single properties goes through its own CambiaDocCorpoProge… call,
                // passing true as the last argument like the pair calls above.
                if (listPropsModificate.Contains(nameof(DocumentoCorpoProgettiMG.CodDipPd06)))
                {
                    boDoc.CambiaDocCorpoProgeDipendente(datiRigaProgetti.CodDipPd06, true);
                }

                if (listPropsModificate.Contains(nameof(DocumentoCorpoProgettiMG.NodorifPd0c)))
                {
                    boDoc.CambiaDocCorpoProgeNodoRif(datiRigaProgetti.NodorifPd0c, true);
                }

                // These three DO41_ columns are written directly, outside the switch, so they land
                // before any switch field regardless of where they appear in the modified list.
                if (listPropsModificate.Contains(nameof(DocumentoCorpoProgettiMG.CodProgcol)))
                {
                    boDoc.SetFieldValue(RecordsetType.DocCorpoProge, "DO41_CODPROGCOL", datiRigaProgetti.CodProgcol);
                }

                if (listPropsModificate.Contains(nameof(DocumentoCorpoProgettiMG.NodorifcolPd0c)))
                {
                    boDoc.SetFieldValue(RecordsetType.DocCorpoProge, "DO41_NODORIFCOL_PD0C", datiRigaProgetti.NodorifcolPd0c);
                }

                if (listPropsModificate.Contains(nameof(DocumentoCorpoProgettiMG.CodSprogcol)))
                {
                    boDoc.SetFieldValue(RecordsetType.DocCorpoProge, "DO41_CODSPROGCOL", datiRigaProgetti.CodSprogcol);
                }

                // The remaining columns are written one per modified property. The names handled
                // above have no case here, so no property is written twice.
                foreach (var propertyName in datiRigaProgetti.GetModifiedProperties())
                {
                    switch (propertyName)
                    {
                        case nameof(DocumentoCorpoProgettiMG.AttivitaPd0d):
                            boDoc.SetFieldValue(RecordsetType.DocCorpoProge, "DO41_ATTIVITA_PD0D", datiRigaProgetti.AttivitaPd0d);
                            break;

                        case nameof(DocumentoCorpoProgettiMG.IdartepuVc02):
                            boDoc.SetFieldValue(RecordsetType.DocCorpoProge, "DO41_IDARTEPU_VC02", datiRigaProgetti.IdartepuVc02);
                            break;
                        case nameof(DocumentoCorpoProgettiMG.IdattrezzaturaVc02):
                            boDoc.SetFieldValue(RecordsetType.DocCorpoProge, "DO41_IDATTREZZATURA_VC02", datiRigaProgetti.IdattrezzaturaVc02);
                            break;
                        case nameof(DocumentoCorpoProgettiMG.Idmedia):
                            boDoc.SetFieldValue(RecordsetType.DocCorpoProge, "DO41_IDMEDIA", datiRigaProgetti.Idmedia);
                            break;

                        case nameof(DocumentoCorpoProgettiMG.NodoPd0c):
                            boDoc.SetFieldValue(RecordsetType.DocCorpoProge, "DO41_NODO_PD0C", datiRigaProgetti.NodoPd0c);
                            break;

                        case nameof(DocumentoCorpoProgettiMG.SpesaPd64):
                            boDoc.SetFieldValue(RecordsetType.DocCorpoProge, "DO41_SPESA_PD64", datiRigaProgetti.SpesaPd64);
                            break;
                    }
                }
            }
        }

        /// <summary>
        /// Publishes the COIN section onto DocCorpoCoin. Unlike the other three methods, it neither
        /// reads _isRowLoaded nor calls ModifyDocCorpo; it picks the target row from the
        /// recordset's contents, then writes each modified DO53_ column in a fixed order.
        /// </summary>
        private void InternalPublishRigaCOIN(DocumentoCorpoCOINMG datiRigaCOIN, IDocumentoService boDoc)
        {

            if (datiRigaCOIN != null)
            {
                //Se sul DOCUMENTO non abbiamo le righe di corpo allora le aggiungiamo
                //altrimento eseguiamo solo la find per la RIGA CORPO da modificare
                if (boDoc.GetRecordCount(RecordsetType.DocCorpoCoin) == 0)
                {
                    // On an empty recordset a row is added whatever InternalState says, so even a
                    // Modified section gets a new row, created with the arguments false, true.
                    boDoc.AddNewDocCorpoCoin(false, true);
                }
                else
                {
                    // The filter casts ProgRiga to long and interpolates it, so a ProgRiga of 5
                    // gives "DO53_PROGRIGA = 5 ". The same string is used for the existence check
                    // and for RecordsetFind, so the find only runs when a match exists.
                    if (boDoc.RecordsetRecordExists(RecordsetType.DocCorpoCoin, $"DO53_PROGRIGA = {(long)datiRigaCOIN.ProgRiga} "))
                    {
                        boDoc.RecordsetFind(RecordsetType.DocCorpoCoin, $"DO53_PROGRIGA = {(long)datiRigaCOIN.ProgRiga} ");
                        // With the matching row current, an Added section calls AddNewDocCorpoCoin
                        // with true, false, the reverse of the other two add calls. Any other
                        // state writes the fields onto the found row.
                        if (datiRigaCOIN.InternalState == State.Added)
                        {
                            boDoc.AddNewDocCorpoCoin(true, false);
                        }
                    }
                    else
                    {
                        /*Se non ho trovato la riga del documento vuol dire che non EXIST,
                         *non la DEVO aggiornare, 
                         *VA aggiunta CON IL SUO NUMERO di riga
                         *Teoricamente non dovrebbe succedere mai ma ci premunisce da situazioni particolari
                        */
                        boDoc.AddNewDocCorpoCoin(false, true);
                    }
                }

                // Every branch above ends here with a current row, and from this point all paths
                // are the same.
                var listPropsModificate = datiRigaCOIN.GetModifiedProperties();

                // Each check writes its column only if the property is in the modified list. The
                // write order is fixed by the order of these checks, not by the order of the list.
                if (listPropsModificate.Contains(nameof(DocumentoCorpoCOINMG.PdcorigPc01)))
                {
                    boDoc.SetFieldValue(RecordsetType.DocCorpoCoin, "DO53_PDCORIG_PC01", datiRigaCOIN.PdcorigPc01);
                }

                if (listPropsModificate.Contains(nameof(DocumentoCorpoCOINMG.ContoorigPc03)))
                {
                    boDoc.SetFieldValue(RecordsetType.DocCorpoCoin, "DO53_CONTOORIG_PC03", datiRigaCOIN.ContoorigPc03);
                }

                if (listPropsModificate.Contains(nameof(DocumentoCorpoCOINMG.PdcdestPc01)))
                {
                    boDoc.SetFieldValue(RecordsetType.DocCorpoCoin, "DO53_PDCDEST_PC01", datiRigaCOIN.PdcdestPc01);
                }

                if (listPropsModificate.Contains(nameof(DocumentoCorpoCOINMG.ContodestPc03)))
                {
                    boDoc.SetFieldValue(RecordsetType.DocCorpoCoin, "DO53_CONTODEST_PC03", datiRigaCOIN.ContodestPc03);
                }
                // These four checks follow the same one-property, one-column pattern as the four
                // above, each with its own DO53_ column.
                if (listPropsModificate.Contains(nameof(DocumentoCorpoCOINMG.PdcvdsorigPc01)))
                {
                    boDoc.SetFieldValue(RecordsetType.DocCorpoCoin, "DO53_PDCVDSORIG_PC01", datiRigaCOIN.PdcvdsorigPc01);
                }
                if (listPropsModificate.Contains(nameof(DocumentoCorpoCOINMG.VdsorigPc03)))
                {
                    boDoc.SetFieldValue(RecordsetType.DocCorpoCoin, "DO53_VDSORIG_PC03", datiRigaCOIN.VdsorigPc03);
                }
                if (listPropsModificate.Contains(nameof(DocumentoCorpoCOINMG.PdcvdsdestPc01)))
                {
                    boDoc.SetFieldValue(RecordsetType.DocCorpoCoin, "DO53_PDCVDSDEST_PC01", datiRigaCOIN.PdcvdsdestPc01);
                }
                if (listPropsModificate.Contains(nameof(DocumentoCorpoCOINMG.VdsdestPc03)))
                {
                    boDoc.SetFieldValue(RecordsetType.DocCorpoCoin, "DO53_VDSDEST_PC03", datiRigaCOIN.VdsdestPc03);
                }
                // If FlgEsclriga changed, it is the last column written for this section.
                if (listPropsModificate.Contains(nameof(DocumentoCorpoCOINMG.FlgEsclriga)))
                {
                    boDoc.SetFieldValue(RecordsetType.DocCorpoCoin, "DO53_FLGESCLRIGA", datiRigaCOIN.FlgEsclriga);
                }
            }
        }

        /// <summary>
        /// Publishes the Ratei section onto DocCorpoRatei, using the same open-once and Added
        /// pattern as the order and project methods.
        /// </summary>
        private void InternalPublishRigaRatei(DocumentoCorpoRateiMG datiRigaRatei, IDocumentoService boDoc)
        {
            if (datiRigaRatei != null)
            {
                // Only Modified or Added sections may open the row, and only if no earlier section
                // has set the shared flag.
                if (datiRigaRatei.InternalState == State.Modified || datiRigaRatei.InternalState == State.Added)
                {
                    if (!_isRowLoaded)
                    {
                        boDoc.ModifyDocCorpo(Convert.ToInt32(datiRigaRatei.ProgRiga), true, false);
                        _isRowLoaded = true;
                    }
                }
                if (datiRigaRatei.InternalState == State.Added)
                {
                    // This is called after positioning, so the new Ratei data is only created once
                    // the body row is current.
                    boDoc.AddNewDocCorpoRatei(false);
                }

                var listPropsModificate = datiRigaRatei.GetModifiedProperties();

                // Dadatacomp goes through CambiaDocCorpoRateiDataInizioCompetenza and Adatacomp
                // through CambiaDocCorpoRateiDataFineCompetenza. Both calls run before the switch,
                // so when both changed the Inizio call is always applied before the Fine call.
                if (listPropsModificate.Contains(nameof(DocumentoCorpoRateiMG.Dadatacomp)))
                {
                    boDoc.CambiaDocCorpoRateiDataInizioCompetenza(datiRigaRatei.Dadatacomp);
                }

                if (listPropsModificate.Contains(nameof(DocumentoCorpoRateiMG.Adatacomp)))
                {
                    boDoc.CambiaDocCorpoRateiDataFineCompetenza(datiRigaRatei.Adatacomp);
                }

                // The other DO42_ columns are written one per modified property. The two dates
                // above have no case here, so they are not also written as raw columns.
                foreach (var propertyName in datiRigaRatei.GetModifiedProperties())
                {
                    switch (propertyName)
                    {
                        case nameof(DocumentoCorpoRateiMG.CodBeneusato):
                            boDoc.SetFieldValue(RecordsetType.DocCorpoRatei, "DO42_CODBENEUSATO", datiRigaRatei.CodBeneusato);
                            break;
                        case nameof(DocumentoCorpoRateiMG.ContoparCg24):
                            boDoc.SetFieldValue(RecordsetType.DocCorpoRatei, "DO42_CONTOPAR_CG24", datiRigaRatei.ContoparCg24);
                            break;
                        case nameof(DocumentoCorpoRateiMG.Dataregesinc):
                            boDoc.SetFieldValue(RecordsetType.DocCorpoRatei, "DO42_DATAREGESINC", datiRigaRatei.Dataregesinc);
                            break;
                        case nameof(DocumentoCorpoRateiMG.Dataregesprec):
                            boDoc.SetFieldValue(RecordsetType.DocCorpoRatei, "DO42_DATAREGESPREC", datiRigaRatei.Dataregesprec);
                            break;

                        case nameof(DocumentoCorpoRateiMG.FlgDaav):
                            boDoc.SetFieldValue(RecordsetType.DocCorpoRatei, "DO42_FLGDAAV", datiRigaRatei.FlgDaav);
                            break;
                        case nameof(DocumentoCorpoRateiMG.FlgDisatcoge):
                            boDoc.SetFieldValue(RecordsetType.DocCorpoRatei, "DO42_FLGDISATCOGE", datiRigaRatei.FlgDisatcoge);
                            break;
                        // Importo is passed to SetFieldValue exactly as held, and this method
                        // applies no rounding or range check.
                        case nameof(DocumentoCorpoRateiMG.Importo):
                            boDoc.SetFieldValue(RecordsetType.DocCorpoRatei, "DO42_IMPORTO", datiRigaRatei.Importo);
                            break;
                        case nameof(DocumentoCorpoRateiMG.Imprettcostobu):
                            boDoc.SetFieldValue(RecordsetType.DocCorpoRatei, "DO42_IMPRETTCOSTOBU", datiRigaRatei.Imprettcostobu);
                            break;
                        case nameof(DocumentoCorpoRateiMG.IndTipocomp):
                            boDoc.SetFieldValue(RecordsetType.DocCorpoRatei, "DO42_INDTIPOCOMP", datiRigaRatei.IndTipocomp);
                            break;
                        case nameof(DocumentoCorpoRateiMG.IndTipomovbu):
                            boDoc.SetFieldValue(RecordsetType.DocCorpoRatei, "DO42_INDTIPOMOVBU", datiRigaRatei.IndTipomovbu);
                            break;
                        case nameof(DocumentoCorpoRateiMG.Percforf):
                            boDoc.SetFieldValue(RecordsetType.DocCorpoRatei, "DO42_PERCFORF", datiRigaRatei.Percforf);
                            break;
                    }
                }
            }
        }
    }
}
