/*
 * Handles the totals, deletion, read and approval workflow side of the warehouse document header
 * business object. InternalPublishTotali walks the modified properties of a totals entity and
 * forwards each supported one to an IDocumentoService. ReadImplementation returns headers reported
 * as unchanged after the DAL fills them. DeleteImplementation deletes through the document service
 * and then checks that the record is gone. Approve and Decline share ApproveOrDecline, which
 * either writes a target state directly when a warning bypass is active or moves the document to
 * the next state in its workflow.
 */
namespace SolraDex.Alyante.Biz.MG_Documenti
{
    using System;
    using System.Linq;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Biz.Exceptions;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Common.Messages;
    using SolraDex.AlyCE.Dal;
    using SolraDex.AlyCE.Protocol;
    using SolraDex.Alyante.CO_Extendibility;
    using SolraDex.Alyante.MG_Documenti;
    using SolraDex.Alyante.MG_Documenti.Messages;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Services;

    public partial class DocumentoTestataMGBiz : BaseBizWithDMS<DocumentoTestataMG, DocumentoTestataMG.DocumentoTestataMGKey, DocumentoTestataMGSet>, IDocumentoTestataMGBiz
    {
        /// <summary>
        /// Informations class for BizName
        /// </summary>
		public static class Informations
		{
		    /// <summary>
		    /// Name returned by MetaDataBizName below.
		    /// </summary>
		    public const string BizName = "DocumentoTestataMGBiz";
		}

		/// <summary>
		/// Reports the constant above as this business object's metadata name.
		/// </summary>
		protected override string MetaDataBizName
		{
			get
			{
				return Informations.BizName;
			}
		}

        #region Pubblicazione totali

        /// <summary>
        /// A null totals entity produces no calls. For a new entity a totals record is added first,
        /// and only then are the changed values pushed, one call per modified property name.
        /// </summary>
        private void InternalPublishTotali(TotaleDocumentoMG totali, IDocumentoService boDoc)
        {
            if (totali != null)
            {
                if (totali.InternalState == State.New)
                {
                    // Runs before the property loop, so the new totals record is added before any
                    // value changes are sent to the service.
                    boDoc.AddNewDocTotali(true);
                }

                // Only properties reported as modified are visited, so an untouched totals entity
                // (other than a new one) causes no service calls.
                foreach (string modifiedProperty in totali.GetModifiedProperties())
                {
                    switch (modifiedProperty)
                    {
                        // The discount and advance amounts pass true as the second argument, while
                        // the percentage discounts further down pass false; the remaining setters
                        // take the value alone.
                        case "Abbuono":
                            boDoc.CambiaDocTotaliAbbuono(totali.Abbuono, true);
                            break;
                        case "AbbuonoVal":
                            boDoc.CambiaDocTotaliAbbuonoVal(totali.AbbuonoVal, true);
                            break;
                        case "Acconto":
                            boDoc.CambiaDocTotaliAcconto(totali.Acconto, true);
                            break;
                        case "AccontoVal":
                            boDoc.CambiaDocTotaliAccontoVal(totali.AccontoVal, true);
                            break;
                        case "Impenasage":
                            boDoc.CambiaDocTotaliImpEnasAge(totali.Impenasage);
                            break;
                        case "Impenasazie":
                            boDoc.CambiaDocTotaliImpEnasAzie(totali.Impenasazie);
                            break;
                        case "Scimpcassa":
                            boDoc.CambiaDocTotaliScImpCassa(totali.Scimpcassa);
                            break;
                        case "ScimpcassaVal":
                            boDoc.CambiaDocTotaliScImpCassaVal(totali.ScimpcassaVal);
                            break;
                        case "Scimpmerce":
                            boDoc.CambiaDocTotaliScImpMerce(totali.Scimpmerce);
                            break;
                        case "ScimpmerceVal":
                            boDoc.CambiaDocTotaliScImpMerceVal(totali.ScimpmerceVal);
                            break;
                        case "Scpercart26":
                            boDoc.CambiaDocTotaliscPercArt26(totali.Scpercart26, false);
                            break;
                        case "Scpercassa1":
                            boDoc.CambiaDocTotaliScPerCassa1(totali.Scpercassa1);
                            break;
                        case "Scpercassa2":
                            boDoc.CambiaDocTotaliScPerCassa2(totali.Scpercassa2);
                            break;
                        case "Scpermerce1":
                            boDoc.CambiaDocTotaliScPerMerce1(totali.Scpermerce1, false);
                            break;
                        case "Scpermerce2":
                            boDoc.CambiaDocTotaliScPerMerce2(totali.Scpermerce2, false);
                            break;
                        case "Scpermerce3":
                            boDoc.CambiaDocTotaliScPerMerce3(totali.Scpermerce3, false);
                            break;
                        // These property names are known but not forwarded: they make no service
                        // call and write no log entry.
                        case "Ditta":
                        case "FlgScpiedevar":
                        case "Impaltrerit":
                        case "ImpaltreritVal":
                        case "Imparrl96":
                        case "Imparrl96Val":
                        case "Impcontrinteg":
                        case "ImpcontrintegVal":
                        case "Impcontrprevazie":
                        case "ImpcontrprevazieVal":
                        case "Impcontrprevperc":
                        case "ImpcontrprevpercVal":
                        case "ImpenasageVal":
                        case "ImpenasazieVal":
                        case "Imponibomag":
                        case "ImponibomagVal":
                        case "Impritacc":
                        case "ImpritaccVal":
                        case "Ivaomag":
                        case "IvaomagVal":
                        case "Marginedocumento":
                        case "NumReg":
                        case "Scimpart26":
                        case "Scimpart26Val":
                        case "Scimpretroatt":
                        case "ScimpretroattVal":
                        case "Scpercassapag":
                        case "Scpermercl":
                        case "Scpermerpag1":
                        case "Scpermerpag2":
                        case "Scperretroatt":
                        case "Totapagare":
                        case "TotapagareVal":
                        case "Totcosto":
                        case "TotcostoVal":
                        case "Totdocumento":
                        case "TotdocumentoVal":
                        case "Totimponibile":
                        case "TotimponibileVal":
                        case "Totiva":
                        case "TotivaVal":
                        case "Totlordomerce":
                        case "TotlordomerceVal":
                        case "Totmerce1":
                        case "Totmerce1Val":
                        case "Totmerce2":
                        case "Totmerce2Val":
                        case "Totmerce3":
                        case "Totmerce3Val":
                        case "Totmerce4":
                        case "Totmerce4Val":
                        case "Totnettomerce":
                        case "TotnettomerceVal":
                        case "Totspbolli":
                        case "TotspbolliVal":
                        case "Totspinc":
                        case "TotspincVal":
                        case "Totspvar1":
                        case "Totspvar1Val":
                        case "Totspvar2":
                        case "Totspvar2Val":
                        case "Totspvar3":
                        case "Totspvar3Val":
                        case "Totspvar4":
                        case "Totspvar4Val":
                            break;
                        // Any other property name only writes a debug message, and only when debug
                        // logging is on; it never throws, so saving carries on.
                        default:
                            if (FrameworkServices.Logger.IsDebugEnabled())
                            {
                                FrameworkServices.Logger.Debug("Attenzione proprietà di totali documento: {0} non gestita in salvataggio!!!", modifiedProperty);
                            }
                            break;
                    }
                }
            }
        }
        #endregion

        /// <summary>
        /// Returns null when the base read finds nothing; otherwise the item is filled by the typed
        /// DAL and handed back as unchanged.
        /// </summary>
        protected override DocumentoTestataMG ReadImplementation(DocumentoTestataMG.DocumentoTestataMGKey key, IDeserializationLevel dlevel)
        {
            var item = base.ReadImplementation(key, dlevel);
            if (item == null)
            {
                return null;
            }
            // FillWithState can leave the item in a non-unchanged state, which the check below
            // resets.
            this.CurrentTypedDal.FillWithState(item);
            if (item.State != State.Unchanged)
            {
                // Marks the whole graph unchanged so a freshly read document is not treated as
                // modified by a later save.
                item.SetGraphUnchanged();
            }
            return item;
        }

        /// <summary>
        /// With the error flag set to true, any code that calls this constructor fails to compile;
        /// the message points to BizFactory for creating instances.
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public DocumentoTestataMGBiz()
        {
        }

        /// <summary>
        /// Performs the physical deletion of the current instance.
        /// </summary>
        /// <returns>true if successful, false otherwise.</returns>
        protected override bool DeleteImplementation(DocumentoTestataMG item)
        {
            // Failure is reported only by throwing BizException; the method never returns false.
            var factory = new BizFactory();
            using (var service = factory.CreateService<IDocumentoService>())
            {
                var connectionCtx = FrameworkServices.Session.ConnectionProvider;
                using (connectionCtx.Wrap())
                {
                    try
                    {
                        // Long-operation handling is enabled only when IndStaperMg36 equals
                        // exactly 1; any other value disables it.
                        var manageLongOp = item.AnagraficaDocumentoDittaMG.IndStaperMg36 == 1 ? true : false;
                        // The service is set up per company (Ditta, converted to Int64) and
                        // document code before any document call.
                        var svcParams = new DocumentoServiceConfigurations(Convert.ToInt64(item.Ditta), item.AnagraficaDocumentoDittaMG.CodDocumMg36, manageLongOp);
                        service.Initialize(svcParams);

                        // The record is opened with a filter on DO11_NUMREG_CO99 built from
                        // NumReg, then put into edit and deleted, in that order.
                        service.OpenDocTestata(string.Format("DO11_NUMREG_CO99 = '{0}'", item.NumReg));
                        service.ModifyDocTestata(item.NumReg, true);
                        service.DeleteDocTestata(item.NumReg, false);

                        // A record that still exists after the delete is treated as a failure,
                        // even when the service status is zero.
                        var reloaded = this.Exists(new DocumentoTestataMG.DocumentoTestataMGKey() { Ditta = item.Ditta, NumReg = item.NumReg });

                        // Either a nonzero service status or a surviving record raises a
                        // BizException carrying the session error descriptions.
                        if (service.GetStato() != 0 || reloaded)
                        {
                            var errors = string.Join(Environment.NewLine, FrameworkServices.Session.MessageBag.TakeErrors().Select(m => m.Description));
                            throw new BizException(string.Format("Cancellazione documento completata con errori!\nSession errors:\n{0}", errors));
                        }
                    }
                    catch (Exception ex)
                    {
                        // Every exception lands here, including the BizException thrown just
                        // above, which becomes the inner exception of this one.
                        var errors = string.Join(Environment.NewLine, FrameworkServices.Session.MessageBag.TakeErrors().Select(m => m.Description));
                        throw new BizException(string.Format("Errore di business!\nSession errors:\n{0}", errors), ex);
                    }
                }
            }
            // Reached only when no exception was thrown.
            return true;
        }

        #region Workflow Command

        /// <summary>
        /// Method to manage Approve BizCommand
        /// </summary>
        /// <param name="entity">Document to approve</param>
        /// <returns>True if command apply succesfully, otherwise False</returns>
        public bool Approve(DocumentoTestataMG entity)
        {
            // Approval runs the shared workflow logic with isApproving set to true.
            return this.ApproveOrDecline(entity, true);
        }

        /// <summary>
        /// Method to manage Decline BizCommand
        /// </summary>
        /// <param name="entity">Document to decline</param>
        /// <returns>True if command apply succesfully, otherwise False</returns>
        public bool Decline(DocumentoTestataMG entity)
        {
            // Decline runs the same logic with isApproving set to false.
            return this.ApproveOrDecline(entity, false);
        }

        /// <summary>
        /// A null entity throws ArgumentNullException. When the ElaborazioneNonConsentita warning
        /// is being bypassed, the state is set directly; otherwise refusals add that warning to the
        /// message bag and return false.
        /// </summary>
        private bool ApproveOrDecline(DocumentoTestataMG entity, bool isApproving)
        {
            if (entity == null)
            {
                throw new ArgumentNullException("entity");
            }

            var elaborazioneNonConsentita = new Warning((long)MG_Documenti_MessageCodes.ElaborazioneNonConsentita);
            var session = FrameworkServices.Session;
            // The bypass path ignores the document's current state and workflow position.
            var bypassActive = session.MessageBag.IsWarningToBypass((long)MG_Documenti_MessageCodes.ElaborazioneNonConsentita);

            if (bypassActive)
            {
                // Target state type is 2 for approval and 3 for decline.
                int indTipoStato = isApproving ? 2 : 3;
                // Looks up every state for the document's Tipodoc, ignoring rules, and takes the
                // first one of the target type.
                var availableState = this.CurrentTypedDal.GetAllDocumentStatesIgnoringRules(true, entity.Tipodoc.Value);
                var actualState = availableState.Cast<RangeValueState>().FirstOrDefault(s => s.IndTipoStato == indTipoStato);
                if (actualState == null)
                {
                    var message = string.Format("Non è stato trovato alcuno stato '{1}' per l'entità con chiave '{0}'", entity.CurrentKey, isApproving ? "Approvazione" : "NON Approvazione");
                    if (Logger.IsErrorEnabled())
                    {
                        Logger.Error(message);
                    }
                    // The error is logged first when error logging is on; the bypass path throws
                    // instead of returning false.
                    throw new ArgumentException(message);
                }
                else
                {
                    // The state Code is parsed as Int16, so a non-numeric code throws, and the new
                    // status is saved through UpdateStatoRDA before returning true.
                    entity.StatoRDA = Int16.Parse(actualState.Code);
                    CurrentTypedDal.UpdateStatoRDA(entity, 1);
                    return true;
                }
            }

            // Without a current workflow state there is nothing to decide from, so the request is
            // refused.
            if (entity.StatoAttualeCO == null)
            {
                session.MessageBag.AddMessage(elaborazioneNonConsentita);
                return false;
            }

            if (entity.StatoAttualeCO.AvailableStates == null)
            {
                session.MessageBag.AddMessage(elaborazioneNonConsentita);
                return false;
            }

            // List order matters: the next-state search below takes the first match in this order,
            // not the one with the lowest Seq.
            var states = entity.StatoAttualeCO.AvailableStates.Cast<RangeValueState>().ToList();
            RangeValueState currentState = (RangeValueState)entity.StatoAttualeCO.ActualState;
            // Single throws if the current state is missing from the available states or matches
            // more than one of them.
            RangeValueState actualState2 = states.Single(r => r == currentState);

            // Only a state of type 1 allows an approve or decline decision; any other type is
            // refused.
            if (actualState2.IndTipoStato != 1)
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Operazione non consentita: stato attuale '{0}' NON di tipo decisionale", actualState2);
                }
                session.MessageBag.AddMessage(elaborazioneNonConsentita);
                return false;
            }

            // Example: states in list order Seq 10 (type 1, current), 20 (type 3), 30 (type 2).
            // Approve skips 20 because its type is 3 and picks 30; decline picks 20, the first
            // later state of type 3.
            var newState = isApproving ? states.FirstOrDefault(r => r.Seq > actualState2.Seq && r.IndTipoStato != 3) :
                                         states.FirstOrDefault(r => r.Seq > actualState2.Seq && r.IndTipoStato == 3);

            // With no suitable later state the available state types are logged, joined with "|",
            // and the request is refused.
            if (newState == null)
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Stato successivo non trovato tra gli stati disponibili con tipologie '{0}'", string.Join("|", states.Select(s => s.IndTipoStato)));
                }
                session.MessageBag.AddMessage(elaborazioneNonConsentita);
                return false;
            }

            var sm = new StatoManager();
            // Moves the document into the chosen state through StatoManager, passing its Value
            // converted to Int16 and false, and returns that call's result.
            return sm.SetFlussoStato(entity, Convert.ToInt16(newState.Value), false);
        }
        #endregion Workflow Command
    }
}
