/*
 * Copies pending changes on a document row's references, lots and agent commissions from the
 * domain objects into the recordsets of an IDocumentoService. The references and lots methods
 * share a pattern: delete every removed item, open the parent row for editing once, then add or
 * locate each record and write only the properties reported as modified. Opening the row is
 * tracked through the instance field _isRowLoaded. Whichever of those two methods first needs the
 * row calls ModifyDocCorpo, and any later call sees the flag and skips it. The commissions method
 * updates existing records only and finishes with a commission recalculation on the service.
 */
namespace SolraDex.Alyante.Biz.MG_Documenti
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using SolraDex.Alyante.MG_Documenti;
    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Shared;

    /// <summary>
    /// Business Object per la gestione della business entity: Documento/Testata MG.
    /// </summary>
    public partial class DocumentoTestataMGBiz : BaseBizWithDMS<DocumentoTestataMG, DocumentoTestataMG.DocumentoTestataMGKey, DocumentoTestataMGSet>, IDocumentoTestataMGBiz
    {
        /// <summary>
        /// Publishes the reference records of one document row. Deletions run first, then inserts
        /// and updates. The row is put into edit mode at most once, guarded by the shared
        /// _isRowLoaded flag.
        /// </summary>
        private void InternalPublishRigheRiferimenti(DocumentoCorpoMG row, IDocumentoService boDoc)
        {
            // RigaRiferimenti holds both the current references and, through RemovedItems, those
            // deleted since loading.
            DocumentoCorpoRiferimentoMGSet riferimenti=row.RigaRiferimenti;
            // Removed references are deleted one by one, before any add or update on the same
            // recordset.
            foreach (DocumentoCorpoRiferimentoMG rif in riferimenti.RemovedItems)
            {
                // Only the first removal opens the row, and only if no earlier publish step on
                // this instance has already set the flag.
                if (!_isRowLoaded)
                {
                    // The row number comes from the removed reference's own ProgRiga, not from
                    // row.ProgrRiga as in the add/update path below. Convert.ToInt32 throws if the
                    // value does not fit an int.
                    boDoc.ModifyDocCorpo(Convert.ToInt32(rif.ProgRiga), true, false);
                    _isRowLoaded = true;
                }
                // Narrows the reference recordset to exactly one record, keyed by row and
                // reference progressive. For example, ProgRiga 3 and ProgRif 2 give "<ProgRiga
                // column> = 3 AND <ProgRif column> = 2", and the delete then acts on that record.
                boDoc.RecordsetFilter(RecordsetType.DocumentoCorpoRif, string.Format("{0} = {1} AND {2} = {3}", DocCorpoRiferimentoFields.ProgRiga, Convert.ToInt32(rif.ProgRiga), DocCorpoRiferimentoFields.ProgRif, Convert.ToInt32(rif.ProgRif)));
                boDoc.DeleteDocCorpoRif();
                // Clears the filter so the next removal, and the add/update loop after it, start
                // from the unfiltered reference recordset.
                boDoc.RecordsetResetFilter(RecordsetType.DocumentoCorpoRif);
            }
            // The row is opened here only when at least one reference is Added or Modified and no
            // earlier step has opened it. A set holding only Unchanged references, with no
            // removals, leaves the row untouched.
            if (riferimenti.Any(r => r.InternalState == AlyCE.DomainModel.State.Added || r.InternalState == AlyCE.DomainModel.State.Modified) && !_isRowLoaded)
            {
                boDoc.ModifyDocCorpo(Convert.ToInt32(row.ProgrRiga), true, false);
                _isRowLoaded = true;
            }
            // Each reference is handled by its state. Added creates a new record, any other
            // non-Unchanged state filters to the existing one, and Unchanged gets no positioning.
            foreach (DocumentoCorpoRiferimentoMG rif in riferimenti)
            {
                // The new record from AddNewDocCorpoRif becomes the target of the SetFieldValue
                // calls below. For changed existing references the filter selects the target
                // record instead.
                if (rif.InternalState == AlyCE.DomainModel.State.Added)
                    boDoc.AddNewDocCorpoRif(false);
                else if (rif.InternalState != AlyCE.DomainModel.State.Unchanged)
                    boDoc.RecordsetFilter(RecordsetType.DocumentoCorpoRif, string.Format("{0} = {1} AND {2} = {3}", DocCorpoRiferimentoFields.ProgRiga, Convert.ToInt32(rif.ProgRiga), DocCorpoRiferimentoFields.ProgRif, Convert.ToInt32(rif.ProgRif)));
                // Only the properties reported as modified are written, so untouched columns keep
                // whatever value the service record already has.
                foreach (string field in rif.GetModifiedProperties())
                {
                    // Each property name maps to the reference column of the same meaning. A name
                    // with no case is silently ignored, so a new property on
                    // DocumentoCorpoRiferimentoMG needs its own case here before it is published.
                    switch (field)
                    {
                        case DocumentoCorpoRiferimentoMG.CollimovPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.Collimov, rif.Collimov);
                            break;
                        case DocumentoCorpoRiferimentoMG.DatansconfPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.Datansconf, rif.Datansconf);
                            break;
                        case DocumentoCorpoRiferimentoMG.DatansdocPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.Datansdoc, rif.Datansdoc);
                            break;
                        case DocumentoCorpoRiferimentoMG.DatavsconfPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.Datavsconf, rif.Datavsconf);
                            break;
                        case DocumentoCorpoRiferimentoMG.DatavsdocPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.Datavsdoc, rif.Datavsdoc);
                            break;
                        case DocumentoCorpoRiferimentoMG.FasePd12PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.FasePd12, rif.FasePd12);
                            break;
                        case DocumentoCorpoRiferimentoMG.FlgAggprescvarPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.FlgAggprescvar, rif.FlgAggprescvar);
                            break;
                        case DocumentoCorpoRiferimentoMG.FlgAggqtatrasfPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.FlgAggqtatrasf, rif.FlgAggqtatrasf);
                            break;
                        case DocumentoCorpoRiferimentoMG.FlgNonpiuevpdcPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.FlgNonpiuevpdc, rif.FlgNonpiuevpdc);
                            break;
                        case DocumentoCorpoRiferimentoMG.FlgNsdocbisPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.FlgNsdocbis, rif.FlgNsdocbis);
                            break;
                        case DocumentoCorpoRiferimentoMG.FlgStornoqtavalPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.FlgStornoqtaval, rif.FlgStornoqtaval);
                            break;
                        case DocumentoCorpoRiferimentoMG.IndAggdocoriginePropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.IndAggdocorigine, rif.IndAggdocorigine);
                            break;
                        case DocumentoCorpoRiferimentoMG.IndQtaordresPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.IndQtaordres, rif.IndQtaordres);
                            break;
                        case DocumentoCorpoRiferimentoMG.IndStipodocPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.IndStipodoc, rif.IndStipodoc);
                            break;
                        case DocumentoCorpoRiferimentoMG.IndTipodocPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.IndTipodoc, rif.IndTipodoc);
                            break;
                        case DocumentoCorpoRiferimentoMG.NotensdocPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.Notensdoc, rif.Notensdoc);
                            break;
                        case DocumentoCorpoRiferimentoMG.NotevsdocPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.Notevsdoc, rif.Notevsdoc);
                            break;
                        case DocumentoCorpoRiferimentoMG.NumnsdocPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.Numnsdoc, rif.Numnsdoc);
                            break;
                        case DocumentoCorpoRiferimentoMG.NumregpadreCo99PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.NumregpadreCo99, rif.NumregpadreCo99);
                            break;
                        case DocumentoCorpoRiferimentoMG.NumregrifCo99PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.NumregrifCo99, rif.NumregrifCo99);
                            break;
                        case DocumentoCorpoRiferimentoMG.NumvsdocPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.Numvsdoc, rif.Numvsdoc);
                            break;
                        case DocumentoCorpoRiferimentoMG.ProgPdcDo65PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.ProgPdcDo65, rif.ProgPdcDo65);
                            break;
                        case DocumentoCorpoRiferimentoMG.ProgPdcrifDo65PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.ProgPdcrifDo65, rif.ProgPdcrifDo65);
                            break;
                        // Key fields are written only for new records. On an existing reference,
                        // ProgRif and ProgRiga identify the record through the filter, so a change
                        // to them is not copied to the service.
                        case DocumentoCorpoRiferimentoMG.ProgRifPropertyName:
                            if (rif.InternalState == AlyCE.DomainModel.State.Added)
                                boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.ProgRif, rif.ProgRif);
                            break;
                        // Same rule as ProgRif: the row number is set on insert only.
                        case DocumentoCorpoRiferimentoMG.ProgRigaPropertyName:
                            if (rif.InternalState == AlyCE.DomainModel.State.Added)
                                boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.ProgRiga, rif.ProgRiga);
                            break;
                        case DocumentoCorpoRiferimentoMG.ProgRigapadreDo30PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.ProgRigapadreDo30, rif.ProgRigapadreDo30);
                            break;
                        case DocumentoCorpoRiferimentoMG.ProgRigarifDo30PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.ProgRigarifDo30, rif.ProgRigarifDo30);
                            break;
                        case DocumentoCorpoRiferimentoMG.Qta1movPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.Qta1mov, rif.Qta1mov);
                            break;
                        case DocumentoCorpoRiferimentoMG.Qta2movPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.Qta2mov, rif.Qta2mov);
                            break;
                        case DocumentoCorpoRiferimentoMG.RifnsdocPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.Rifnsdoc, rif.Rifnsdoc);
                            break;
                        case DocumentoCorpoRiferimentoMG.RifvsdocPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.Rifvsdoc, rif.Rifvsdoc);
                            break;
                        case DocumentoCorpoRiferimentoMG.SeqfasePropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.Seqfase, rif.Seqfase);
                            break;
                        case DocumentoCorpoRiferimentoMG.SeznsdocPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.Seznsdoc, rif.Seznsdoc);
                            break;
                        case DocumentoCorpoRiferimentoMG.ValoremovPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoRif, DocCorpoRiferimentoFields.Valoremov, rif.Valoremov);
                            break;
                    }
                }
                // The filter is reset under exactly the condition that applied it above, neither
                // Added nor Unchanged. Added and Unchanged references never filtered the
                // recordset, so they have nothing to reset.
                if (rif.InternalState != AlyCE.DomainModel.State.Added && rif.InternalState != AlyCE.DomainModel.State.Unchanged)
                    boDoc.RecordsetResetFilter(RecordsetType.DocumentoCorpoRif);
            }
        }

        /// <summary>
        /// Publishes the lot records of a document row with the same delete-then-add/update
        /// sequence as the references. Unlike the references method, it writes Prog on every
        /// insert, filters every surviving lot regardless of state, and calls UpdateDocCorpoLot
        /// after each one.
        /// </summary>
        private void InternalPublishRigheLotti(DocumentoCorpoLottoMGSet lotti, IDocumentoService boDoc)
        {
            // Removed lots are deleted before the remaining lots are processed.
            foreach (DocumentoCorpoLottoMG lotto in lotti.RemovedItems)
            {
                // Shares _isRowLoaded with the references method, so the row is not opened a
                // second time when both publish in sequence. The row number again comes from the
                // removed item itself.
                if (!_isRowLoaded)
                {
                    boDoc.ModifyDocCorpo(Convert.ToInt32(lotto.ProgRiga), true, false);
                    _isRowLoaded = true;
                }
                // Lots are identified by three values: row, lot progressive and ProgMg4f. They are
                // formatted directly into the filter without conversion, so their text form must
                // be valid in the filter expression.
                boDoc.RecordsetFilter(RecordsetType.DocumentoCorpoLot, string.Format("{0} = {1} AND {2} = {3} AND {4} = {5}", DocCorpoLottoFields.ProgRiga, lotto.ProgRiga, DocCorpoLottoFields.Prog, lotto.Prog, DocCorpoLottoFields.ProgMg4f, lotto.ProgMg4f));
                // Deletes the single lot record selected by the three-part filter.
                boDoc.DeleteDocCorpoLot();
                // Removes the filter so later lots are looked up or added against the full lot
                // recordset.
                boDoc.RecordsetResetFilter(RecordsetType.DocumentoCorpoLot);
            }
            // Opens the row when any lot is Added or Modified and the row is not already open.
            if (lotti.Any(r => r.InternalState == AlyCE.DomainModel.State.Added || r.InternalState == AlyCE.DomainModel.State.Modified) && !_isRowLoaded)
            {
                // Indexing lotti[0] is reached only after Any returned true, so the set has at
                // least one item here. The row number is taken from that first lot's Parent row.
                boDoc.ModifyDocCorpo(Convert.ToInt32(lotti[0].Parent.ProgrRiga), true, false);
                _isRowLoaded = true;
            }
            // Every lot is visited, including Unchanged ones. Those are filtered and passed
            // through UpdateDocCorpoLot even when no property was modified.
            foreach (DocumentoCorpoLottoMG lotto in lotti)
            {
                // New lots get a fresh record with Prog written at once, whether or not Prog is
                // among the modified properties. Existing lots are located with the same
                // three-part filter used for deletion.
                if (lotto.InternalState == AlyCE.DomainModel.State.Added)
                {
                    boDoc.AddNewDocCorpoLot(false);
                    boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.Prog, lotto.Prog);
                }
                else
                    boDoc.RecordsetFilter(RecordsetType.DocumentoCorpoLot, string.Format("{0} = {1} AND {2} = {3} AND {4} = {5}", DocCorpoLottoFields.ProgRiga, lotto.ProgRiga, DocCorpoLottoFields.Prog, lotto.Prog, DocCorpoLottoFields.ProgMg4f, lotto.ProgMg4f));
                // Copies each modified property into the matching lot column. Property names
                // without a case are skipped.
                foreach (string field in lotto.GetModifiedProperties())
                {
                    // The switch maps DocumentoCorpoLottoMG property names to DocCorpoLottoFields
                    // columns one to one. Only ProgRiga carries an extra state check.
                    switch (field)
                    {
                        case DocumentoCorpoLottoMG.CausmagMg51PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.CausmagMg51, lotto.CausmagMg51);
                            break;
                        case DocumentoCorpoLottoMG.CliforCg44PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.CliforCg44, lotto.CliforCg44);
                            break;
                        case DocumentoCorpoLottoMG.CodArtMg66PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.CodArtMg66, lotto.CodArtMg66);
                            break;
                        case DocumentoCorpoLottoMG.CodArtpfMg66PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.CodArtpfMg66, lotto.CodArtpfMg66);
                            break;
                        case DocumentoCorpoLottoMG.CodBagnomatPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.CodBagnomat, lotto.CodBagnomat);
                            break;
                        case DocumentoCorpoLottoMG.CodConfezMg96PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.CodConfezMg96, lotto.CodConfezMg96);
                            break;
                        case DocumentoCorpoLottoMG.CodDepMg58PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.CodDepMg58, lotto.CodDepMg58);
                            break;
                        case DocumentoCorpoLottoMG.CodLottoMg4gPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.CodLottoMg4g, lotto.CodLottoMg4g);
                            break;
                        case DocumentoCorpoLottoMG.CodLottopfMg4gPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.CodLottopfMg4g, lotto.CodLottopfMg4g);
                            break;
                        case DocumentoCorpoLottoMG.CodPalletsPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.CodPallets, lotto.CodPallets);
                            break;
                        case DocumentoCorpoLottoMG.CodProgPd14PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.CodProgPd14, lotto.CodProgPd14);
                            break;
                        case DocumentoCorpoLottoMG.CodSsccPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.CodSscc, lotto.CodSscc);
                            break;
                        case DocumentoCorpoLottoMG.FlgNonpiuevPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.FlgNonpiuev, lotto.FlgNonpiuev);
                            break;
                        case DocumentoCorpoLottoMG.NotePropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.Note, lotto.Note);
                            break;
                        case DocumentoCorpoLottoMG.NumregrifCo99PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.NumregrifCo99, lotto.NumregrifCo99);
                            break;
                        case DocumentoCorpoLottoMG.OpzioneMg5ePropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.OpzioneMg5e, lotto.OpzioneMg5e);
                            break;
                        case DocumentoCorpoLottoMG.OpzionepfMg5ePropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.OpzionepfMg5e, lotto.OpzionepfMg5e);
                            break;
                        // ProgMg4f is written whenever it is modified, even on an existing lot.
                        // This differs from ProgRiga below, although ProgMg4f is part of the
                        // filter key.
                        case DocumentoCorpoLottoMG.ProgMg4fPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.ProgMg4f, lotto.ProgMg4f);
                            break;
                        case DocumentoCorpoLottoMG.ProgRifDo52PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.ProgRifDo52, lotto.ProgRifDo52);
                            break;
                        // The row number is written on insert only. For existing lots it stays as
                        // located by the filter.
                        case DocumentoCorpoLottoMG.ProgRigaPropertyName:
                            if (lotto.InternalState == AlyCE.DomainModel.State.Added)
                                boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.ProgRiga, lotto.ProgRiga);
                            break;
                        case DocumentoCorpoLottoMG.ProgRigarifDo30PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.ProgRigarifDo30, lotto.ProgRigarifDo30);
                            break;
                        case DocumentoCorpoLottoMG.Qta1PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.Qta1, lotto.Qta1);
                            break;
                        case DocumentoCorpoLottoMG.Qta1consPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.Qta1cons, lotto.Qta1cons);
                            break;
                        case DocumentoCorpoLottoMG.Qta2PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.Qta2, lotto.Qta2);
                            break;
                        case DocumentoCorpoLottoMG.Qta2consPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.Qta2cons, lotto.Qta2cons);
                            break;
                        case DocumentoCorpoLottoMG.ScadenzaPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.Scadenza, lotto.Scadenza);
                            break;
                        case DocumentoCorpoLottoMG.SernumPropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.Sernum, lotto.Sernum);
                            break;
                        case DocumentoCorpoLottoMG.SotprogPd14PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.SotprogPd14, lotto.SotprogPd14);
                            break;
                        case DocumentoCorpoLottoMG.TipocfCg44PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.TipocfCg44, lotto.TipocfCg44);
                            break;
                        case DocumentoCorpoLottoMG.UbicazcollMg97PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.UbicazcollMg97, lotto.UbicazcollMg97);
                            break;
                        case DocumentoCorpoLottoMG.UbicazMg97PropertyName:
                            boDoc.SetFieldValue(RecordsetType.DocumentoCorpoLot, DocCorpoLottoFields.UbicazMg97, lotto.UbicazMg97);
                            break;
                    }
                }
                // Commits the current lot record after its fields are set, for both new and
                // existing lots.
                boDoc.UpdateDocCorpoLot();
                // Only non-Added lots were filtered, so only they need the filter cleared.
                // Resetting after the update keeps the next lot's filter or AddNew independent of
                // this one.
                if (lotto.InternalState != AlyCE.DomainModel.State.Added)
                    boDoc.RecordsetResetFilter(RecordsetType.DocumentoCorpoLot);
            }
        }

        /// <summary>
        /// Updates commission records already present in the service for this row's agents, then
        /// asks the service to recompute the commission amounts. A commission with no matching
        /// record is skipped; it is neither added nor reported.
        /// </summary>
        private void InternalPublishRigaProvvigioni(DocumentoCorpoProvvigioniMGSet rigaProvvigioni, IDocumentoService boDoc)
        {
            // A null set returns early, so no recalculation runs. An empty but non-null set still
            // reaches RicalcolaImportiProvvigioni.
            if (rigaProvvigioni == null)
                return;
            // Commissions are matched one at a time on row number and agent. The set's removed
            // items are not examined here.
            foreach (DocumentoCorpoProvvigioniMG provvigione in rigaProvvigioni)
            {
                // Existence is checked on ProgRiga, cast to long, and IdagenteMg17. With ProgRiga
                // 5 and agent 12, the condition reads "<ProgRiga column> = 5 AND <IdagenteMg17
                // column> = 12".
                if (boDoc.RecordsetRecordExists(RecordsetType.RecordsetkeyDocumentoCorpoProv, string.Format("{0} = {1} AND {2} = {3}", DocCorpoProvFields.ProgRiga, (long)provvigione.ProgRiga, DocCorpoProvFields.IdagenteMg17, provvigione.IdagenteMg17)))
                {
                    // Positions the commission recordset on the record just confirmed to exist,
                    // using the same condition text. The SetFieldValue calls below then write to
                    // it.
                    boDoc.RecordsetFind(RecordsetType.RecordsetkeyDocumentoCorpoProv, string.Format("{0} = {1} AND {2} = {3}", DocCorpoProvFields.ProgRiga, (long)provvigione.ProgRiga, DocCorpoProvFields.IdagenteMg17, provvigione.IdagenteMg17));
                    // The modified property names are collected into a list before any field is
                    // written.
                    List<string> changedProperties = provvigione.GetModifiedProperties().ToList();
                    foreach (string changedProperty in changedProperties)
                    {
                        // Each modified property is copied to its matching commission column.
                        // Names without a case are ignored.
                        switch (changedProperty)
                        {
                            // The agent id is part of the lookup condition. Writing a changed
                            // value here changes the key of the record that was found by the old
                            // agent id.
                            case DocumentoCorpoProvvigioniMG.IdagenteMg17PropertyName:
                                boDoc.SetFieldValue(RecordsetType.RecordsetkeyDocumentoCorpoProv, DocCorpoProvFields.IdagenteMg17, provvigione.IdagenteMg17);
                                break;
                            case DocumentoCorpoProvvigioniMG.FlgVarprovPropertyName:
                                boDoc.SetFieldValue(RecordsetType.RecordsetkeyDocumentoCorpoProv, DocCorpoProvFields.FlgVarprov, provvigione.FlgVarprov);
                                break;
                            case DocumentoCorpoProvvigioniMG.ImponprovPropertyName:
                                boDoc.SetFieldValue(RecordsetType.RecordsetkeyDocumentoCorpoProv, DocCorpoProvFields.Imponprov, provvigione.Imponprov);
                                break;
                            case DocumentoCorpoProvvigioniMG.ImponprovValPropertyName:
                                boDoc.SetFieldValue(RecordsetType.RecordsetkeyDocumentoCorpoProv, DocCorpoProvFields.ImponprovVal, provvigione.ImponprovVal);
                                break;
                            case DocumentoCorpoProvvigioniMG.ImporprovPropertyName:
                                boDoc.SetFieldValue(RecordsetType.RecordsetkeyDocumentoCorpoProv, DocCorpoProvFields.Imporprov, provvigione.Imporprov);
                                break;
                            case DocumentoCorpoProvvigioniMG.ImporprovValPropertyName:
                                boDoc.SetFieldValue(RecordsetType.RecordsetkeyDocumentoCorpoProv, DocCorpoProvFields.ImporprovVal, provvigione.ImporprovVal);
                                break;
                            case DocumentoCorpoProvvigioniMG.IndRegprovPropertyName:
                                boDoc.SetFieldValue(RecordsetType.RecordsetkeyDocumentoCorpoProv, DocCorpoProvFields.IndRegprov, provvigione.IndRegprov);
                                break;
                            case DocumentoCorpoProvvigioniMG.PercprovPropertyName:
                                boDoc.SetFieldValue(RecordsetType.RecordsetkeyDocumentoCorpoProv, DocCorpoProvFields.Percprov, provvigione.Percprov);
                                break;
                        }
                    }
                    // After the copies, FlgVarprov is always set to 1. A FlgVarprov value copied
                    // from the domain object in the loop is overwritten.
                    boDoc.SetFieldValue(RecordsetType.RecordsetkeyDocumentoCorpoProv, DocCorpoProvFields.FlgVarprov, 1);
                }
            }
            // Runs once after all commissions, including when none matched, so the service
            // recomputes amounts from the values written above.
            boDoc.RicalcolaImportiProvvigioni();
        }
    }
}
