/*
 * Writes a warehouse document header, and its state, totals, rows and commissions, into a document
 * service inside a wrapped session connection. Adding creates a new header in the service, while
 * updating opens an existing one by its registration number. Both paths initialise the service
 * from the item's company and document registry, run InternalPublish, commit with
 * UpdateDocTestata, confirm any state transition through the typed DAL and can re-read the saved
 * entity. Errors gathered in the session message bag are joined into the text of the exceptions
 * thrown.
 */
using System;
using System.Collections.ObjectModel;
using System.ComponentModel.DataAnnotations;
using System.Linq;
using System.Data.Common;
// ReSharper disable CheckNamespace

using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Interop;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Dal;
// ReSharper disable RedundantUsingDirective
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Exceptions;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Biz.Exceptions;
using SolraDex.AlyCE.Interop.Events;
using SolraDex.AlyCE.Services;

using SolraDex.Alyante.MG_Documenti.Messages;
using SolraDex.AlyCE.DomainModel.Queries;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.Protocol;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.Alyante.CO_Extendibility;
using SolraDex.AlyCE.MetaData.Querying;
using System.Linq.Expressions;


namespace SolraDex.Alyante.Biz.MG_Documenti
{
	#region DocumentoTestataMGBiz

    public partial class DocumentoTestataMGBiz : BaseBizWithDMS<DocumentoTestataMG, DocumentoTestataMG.DocumentoTestataMGKey, DocumentoTestataMGSet>, IDocumentoTestataMGBiz
    {
        /// <summary>
        /// Reset to zero at the start of every add, so a value left by an earlier call on this
        /// instance does not carry over.
        /// </summary>
        private int deltaProgRiga;
        private bool _isRowLoaded;

        /// <summary>
        /// A plain cast, so it throws InvalidCastException if CurrentDal is any other DAL type.
        /// </summary>
        private DocumentoTestataMGBizDal CurrentTypedDal { get { return (DocumentoTestataMGBizDal)this.CurrentDal; } }

        /// <summary>
        /// Creates a new document through the service and returns the re-read entity when reload is
        /// set, or the passed item when it is not. It returns null when the service holds no
        /// registration number. An InvalidOperationException passes through unchanged; any other
        /// failure is wrapped in a BizException that carries the session errors.
        /// </summary>
        protected override DocumentoTestataMG AddImplementation(DocumentoTestataMG item, bool reload)
        {
            var factory = new BizFactory();

            using (var boDoc = factory.CreateService<IDocumentoService>())
            {
                var conn = FrameworkServices.Session.ConnectionProvider;
                // The wrapped connection stays open for every service call below and is released
                // when the using block ends.
                using (conn.Wrap())
                {

                    try
                    {
                        //Conf
                        deltaProgRiga = 0;

                        // The third setting is true only when IndStaperMg36 equals 1; any other
                        // value, 0 included, gives false.
                        var clsConfigurations = new DocumentoServiceConfigurations(
                                Convert.ToInt64(item.Ditta),
                                item.AnagraficaDocumentoDittaMG.CodDocumMg36,
                                item.AnagraficaDocumentoDittaMG.IndStaperMg36 == 1);

                        boDoc.Initialize(clsConfigurations);


                        // The new header must exist in the service before InternalPublish writes
                        // into it, and UpdateDocTestata then commits it.
                        boDoc.AddNewDocTestata(false, false, true);	//1. Testata

                        //Riga
                        bool isStateChanged;
                        InternalPublish(item, boDoc, out isStateChanged);

                        //2. UpdateTestata
                        boDoc.UpdateDocTestata();

                        long statoBlDoc = boDoc.GetStato();

                        // All three conditions must hold. The negative-stock error is only added
                        // to the message bag and nothing is thrown here, so the add still returns
                        // the item.
                        if (boDoc.GetStatoBloccoMerce() == 1 &&
                            statoBlDoc == (int)DocUpdateStates.SQLIT_NEGATIVESTOCK && boDoc.GetStatoDesc() != String.Empty)
                        {
                            if (Logger.IsWarnEnabled())
                                Logger.Warn("Event warning Occurred: {0}", new Warning((long)MG_Documenti_MessageCodes.GiacenzaInferioreAlBloccato));
                            var errResult = new AlyCEValidationResult(MG_Documenti_MessageCodes.GiacenzaInferioreAlBloccato);
                            var errCollection = new Collection<ValidationResult> { errResult };
                            FrameworkServices.Session.MessageBag.AddErrors(errCollection);
                        }


                        // Confirms in the DAL only when a state transition was applied during
                        // publishing.
                        if (isStateChanged)
                            CurrentTypedDal.ConfermaModificheStati();

                        //Se non ce lo rileggo potrei avere #NULL# nei valori dei campi che hanno trigger in modo
                        // che questo item va alla DAL e fa fallire l'AssemblePK
                        if (reload)
                        {
                            // The registration number is taken from the service recordset because
                            // a new item's key may not hold it yet.
                            var value = boDoc.GetFieldValue(RecordsetType.DocDO11, "DO11_NUMREG_CO99");

                            if (value == null)
                                return null;

                            var numReg = Convert.ToString(value);

                            item = Read(new DocumentoTestataMG.DocumentoTestataMGKey()
                            {
                                Ditta = item.Ditta,
                                NumReg = numReg
                            });

                            // This InvalidOperationException is rethrown as it is by the catch
                            // below, not wrapped.
                            if (item == null)
                            {
                                var message = FrameworkServices.Session.MessageBag.TakeErrors().Select(m => m.Description);
                                var mexErrors = String.Join(Environment.NewLine, message);
                                throw new InvalidOperationException(String.Format("Pubblicazione documento fallita!\nSession errors:\n{0}", mexErrors));
                            }
                        }
                    }
                    catch (Exception ex)
                    {

                        // Keeps the reload failure and the duplicate-number failure from
                        // InternalPublish with their own messages; any other exception becomes a
                        // BizException.
                        if (ex is InvalidOperationException)
                            throw;

                        var message = FrameworkServices.Session.MessageBag.TakeErrors().Select(m => m.Description);
                        var mexErrors = String.Join(Environment.NewLine, message);

                        throw new BizException(String.Format("Errore di business!\nSession errors:\n{0}", mexErrors), ex);
                    }
                }

                return item;
            }
        }

        // Viene effettuata una ricerca per decidere se bloccare il documento da pubblicare o meno
        private bool GetExistDocument(DocumentoTestataMG entity, IDocumentoService boDoc)
        {
            // Returns true when another document in the same company has the same section, year
            // and number, plus a matching numbering type, document type or document code. The year
            // is read from the service recordset, not from the entity, so the header must already
            // be loaded into the service.
            var ditta = entity.Ditta;
            var sezDoc = entity.Sezdoc.TrimEnd();
            var docMgOrigine = entity.DocumMg36.TrimEnd();
            var numDoc = (int)entity.Numdoc;
            var annoDocOrigine = (decimal)boDoc.GetFieldValue(RecordsetType.DocDO11, "DO11_ANNODOC");
            var tipoDocNumeraz = entity.Tipodocnumeraz;
            var tipoDocOrigine = entity.Tipodoc;

            // Returns false with no search when the company is zero, the year is zero, or the
            // section or document code is blank. Trailing spaces are trimmed first, so all-space
            // values count as blank.
            if (ditta != 0 && sezDoc != String.Empty && annoDocOrigine != 0 && docMgOrigine != String.Empty)
            {
                var factory = new BizFactory();
                var biz = factory.CreateBiz<IDocumentoTestataMGBiz>();
                var ric = new SimpleSearchRequestInfo("DocumentoTestataMGSet");
                var dittaGroup = new SearchGroup();
                dittaGroup.AddSearch("Ditta", SearchComparer.Equals, entity.Ditta);
                ric.AddSearch(dittaGroup);

                // The numbering type wins over the document type, and the document code is used
                // only when both are null. Example: Tipodocnumeraz null and Tipodoc 3 gives a
                // filter Tipodoc = 3.
                if (tipoDocNumeraz.HasValue || tipoDocOrigine.HasValue)
                {
                    if (tipoDocNumeraz.HasValue)
                    {
                        var tipoDocNumerazGroup = new SearchGroup { Operator = SearchLogicalOperators.AndLogicalOperator };
                        tipoDocNumerazGroup.AddSearch("Tipodocnumeraz", SearchComparer.Equals, tipoDocNumeraz);
                        ric.AddSearch(tipoDocNumerazGroup);
                    }
                    else
                    {
                        var tipoDocGroup = new SearchGroup { Operator = SearchLogicalOperators.AndLogicalOperator };
                        tipoDocGroup.AddSearch("Tipodoc", SearchComparer.Equals, tipoDocOrigine);
                        ric.AddSearch(tipoDocGroup);
                    }
                }
                else
                {
                    var docMgGroup = new SearchGroup { Operator = SearchLogicalOperators.AndLogicalOperator };
                    docMgGroup.AddSearch("DocumMg36", SearchComparer.Equals, docMgOrigine);
                    ric.AddSearch(docMgGroup);
                }

                var sezDocGroup = new SearchGroup { Operator = SearchLogicalOperators.AndLogicalOperator };
                sezDocGroup.AddSearch("Sezdoc", SearchComparer.Equals, sezDoc);
                ric.AddSearch(sezDocGroup);
                var annoDocGroup = new SearchGroup { Operator = SearchLogicalOperators.AndLogicalOperator };
                annoDocGroup.AddSearch("Annodoc", SearchComparer.Equals, annoDocOrigine);
                ric.AddSearch(annoDocGroup);
                var numDocGroup = new SearchGroup { Operator = SearchLogicalOperators.AndLogicalOperator };
                numDocGroup.AddSearch("Numdoc", SearchComparer.Equals, numDoc);
                ric.AddSearch(numDocGroup);


                // Conteggio entità con le medesime caratteristiche
                var count = biz.SearchCount(ric);

                // Il documento in modifica non conta come duplicato di se stesso
                if (count > 0 && !String.IsNullOrEmpty(entity.NumReg))
                {
                    // Adding the NumReg filter to the same request counts only this document among
                    // the matches. Example: 2 matches, 1 of them with this NumReg, gives 2 - 1 =
                    // 1, so the result is true.
                    var numRegGroup = new SearchGroup { Operator = SearchLogicalOperators.AndLogicalOperator };
                    numRegGroup.AddSearch("NumReg", SearchComparer.Equals, entity.NumReg);
                    ric.AddSearch(numRegGroup);
                    count -= biz.SearchCount(ric);
                }

                return count > 0;
            }

            return false;
        }


        /// <summary>
        /// Opens the existing header by registration number, then publishes and commits it. Unlike
        /// the add path, session errors left after the commit throw, and every exception is wrapped
        /// in a BizException, InvalidOperationException included.
        /// </summary>
        protected override DocumentoTestataMG UpdateImplementation(DocumentoTestataMG item, bool reload)
        {
            var factory = new BizFactory();

            using (var boDoc = factory.CreateService<IDocumentoService>())
            {

                var conn = FrameworkServices.Session.ConnectionProvider;
                using (conn.Wrap())
                {
                    try
                    {
                        var clsConfigurations = new DocumentoServiceConfigurations(
                                Convert.ToInt64(item.Ditta),
                                item.AnagraficaDocumentoDittaMG.CodDocumMg36,
                                item.AnagraficaDocumentoDittaMG.IndStaperMg36 == 1);

                        boDoc.Initialize(clsConfigurations);

                        // Single quotes are doubled for the SQL literal, and null becomes an empty
                        // string. Example: NumReg A'1 gives DO11_NUMREG_CO99 = 'A''1'.
                        boDoc.OpenDocTestata(String.Format("DO11_NUMREG_CO99 = '{0}'", (item.NumReg ?? String.Empty).Replace("'", "''")));

                        // Puts the opened header into edit mode, which must happen before
                        // InternalPublish writes into it.
                        boDoc.ModifyDocTestata(item.NumReg);

                        //Riga
                        bool isStateChanged;
                        InternalPublish(item, boDoc, out isStateChanged);

                        //2. UpdateTestata
                        boDoc.UpdateDocTestata();

                        if (isStateChanged)
                            CurrentTypedDal.ConfermaModificheStati();

                        // The BizException thrown here is caught by the catch below and becomes
                        // the inner exception of a second BizException.
                        if (FrameworkServices.Session.ContainsErrors)
                        {
                            var message = FrameworkServices.Session.MessageBag.TakeErrors().Select(m => m.Description);
                            var mexErrors = String.Join(Environment.NewLine, message);

                            throw new BizException(String.Format("Aggiornamento documento completato con errori!\nSession errors:\n{0}", mexErrors));
                        }

                        // Re-reads by the item's current key, since an update does not change the
                        // registration number.
                        if (reload)
                            item = Read(item.CurrentKey);
                    }
                    catch (Exception ex)
                    {
                        var message = FrameworkServices.Session.MessageBag.TakeErrors().Select(m => m.Description);
                        var mexErrors = String.Join(Environment.NewLine, message);

                        throw new BizException(String.Format("Errore di business!\nSession errors:\n{0}", mexErrors), ex);
                    }
                }

                return item;
            }
        }
        
        /// <summary>
        /// Writes to the service in a fixed order: header, duplicate check, state flow, totals,
        /// rows, commissions. The duplicate check reads the year from the header written in the
        /// first step. isStateChanged is passed through the header and row steps and returned to
        /// them, so each step can set it.
        /// </summary>
        private void InternalPublish(DocumentoTestataMG entity, IDocumentoService boDoc, out bool isStateChanged)
        {
            isStateChanged = false;

            isStateChanged = InternalPublishTestata(entity, boDoc, isStateChanged);

            // Comparing with true treats a null flag as false. The warning is added and then taken
            // straight back out to build the exception text.
            if (entity.FlgLockOnDocExist == true && this.GetExistDocument(entity, boDoc))
            {
                // Per aggiungere un warning al MB della sessione
                var w = new Warning((long)MG_Documenti_MessageCodes.NumeroDocumentoUtilizzato);
                FrameworkServices.Session.MessageBag.AddMessage(w);

                var message = FrameworkServices.Session.MessageBag.TakeMessages().Select(m => m.Description);
                var mexErrors = String.Join(Environment.NewLine, message);

                throw new InvalidOperationException(String.Format("Pubblicazione documento fallita!\nSession warnings:\n{0}", mexErrors));
            }

            // Only a status entity that exists and is not Unchanged is checked, and of its
            // modified properties only IdstatoCo4c triggers a state-flow change.
            if (entity.StatoAttualeCO != null && ((BaseEntity)entity.StatoAttualeCO).State != State.Unchanged)
            {
                foreach (string pn in ((BaseEntity)entity.StatoAttualeCO).GetModifiedProperties())
                {
                    switch (pn)
                    {
                        case "IdstatoCo4c":
                            // Convert.ToInt16 throws OverflowException for values outside -32768
                            // to 32767.
                            var statoNew = Convert.ToInt16(((BaseEntity)entity.StatoAttualeCO).GetPropertyValue(pn));

                            var stati = new StatoManager();
                            stati.SetFlussoStato(entity, statoNew, true);

                            isStateChanged = true;
                            break;
                    }

                }
            }


            // Totals are written before the rows, and the rows before the commission header.
            InternalPublishTotali(entity.TotaliDocumento, boDoc);

            isStateChanged = InternalPublishRighe(entity, boDoc, isStateChanged);

            InternalPublishTestataProvvigioni(entity.DocumentoTestataProvvigioniMG, boDoc);
        }
    }

    #endregion DocumentoTestataMGBiz
}
