/*
 * Copies a document header's three child collections into the matching recordsets of an
 * IDocumentoService before the document is saved. The personalised-header and extended-header
 * methods follow one pattern. They call the service's reset only when the recordset already holds
 * records, then add one new record per entity row and write only that row's modified properties.
 * Heading references are applied item by item instead. Removed items are located by a five-column
 * key and deleted, added items get a new record, and items to update are located by the same key.
 * The service calls name only a recordset and a field, so each write lands on the record the
 * preceding add or filter step left current.
 */
using System;
using System.Linq;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.LongOperation;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.Alyante.MG_Documenti;

namespace SolraDex.Alyante.Biz.MG_Documenti
{
    public partial class DocumentoTestataMGBiz : BaseBizWithDMS<DocumentoTestataMG, DocumentoTestataMG.DocumentoTestataMGKey, DocumentoTestataMGSet>, IDocumentoTestataMGBiz
    {
        /// <summary>
        /// Rebuilds the DO17_DOCTESTA_AGG036 recordset from entity.TestataPersonalizzata, one new
        /// record per collection element, in collection order.
        /// </summary>
        private void InternalPublishTestataPersonalizzata(DocumentoTestataMG entity, IDocumentoService boDoc)
        {
            // The reset runs before the null check. So a null collection still triggers the reset
            // when records exist, and then nothing is added. With 3 existing records and 2 entity
            // rows, the reset is called once and 2 records are added.
            if (boDoc.GetRecordCount(RecordsetType.DO17_DOCTESTA_AGG036) != 0)
            {
                boDoc.ResetTestataPersonalizzata();
            }
            // A null collection is tolerated and adds nothing, while an empty one simply runs zero
            // iterations; both leave only what the reset left behind.
            if (entity.TestataPersonalizzata != null)
            {
                foreach (DocumentoTestataPersonalizzataMG entityTestataPersonalizzata in entity.TestataPersonalizzata)
                {
                    // A record must be added before the field writes below, because SetFieldValue
                    // only names the recordset. Without this call, the writes for the second row
                    // would go to the first row's record.
                    boDoc.AddNewDocTestaPers(false);
                    // Only properties the entity reports as modified are written. A row whose only
                    // change was Alfpers3 and Numpers1 causes two SetFieldValue calls, and every
                    // other column keeps whatever the new record starts with.
                    foreach (string modifiedPropName in entityTestataPersonalizzata.GetModifiedProperties())
                    {
                        // Each property maps to the column named "DO17_" plus the upper-cased
                        // property name. A new property on the entity is ignored unless a matching
                        // case is added here.
                        switch (modifiedPropName)
                        {
                            case "Alfpers1":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_ALFPERS1", entityTestataPersonalizzata.Alfpers1);
                                break;
                            case "Alfpers2":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_ALFPERS2", entityTestataPersonalizzata.Alfpers2);
                                break;
                            case "Alfpers3":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_ALFPERS3", entityTestataPersonalizzata.Alfpers3);
                                break;
                            case "Alfpers4":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_ALFPERS4", entityTestataPersonalizzata.Alfpers4);
                                break;
                            case "Alfpers5":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_ALFPERS5", entityTestataPersonalizzata.Alfpers5);
                                break;
                            case "Alfpers6":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_ALFPERS6", entityTestataPersonalizzata.Alfpers6);
                                break;
                            case "Alfpers7":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_ALFPERS7", entityTestataPersonalizzata.Alfpers7);
                                break;
                            case "Alfpers8":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_ALFPERS8", entityTestataPersonalizzata.Alfpers8);
                                break;
                            case "Alfpers9":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_ALFPERS9", entityTestataPersonalizzata.Alfpers9);
                                break;
                            case "Alfpers10":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_ALFPERS10", entityTestataPersonalizzata.Alfpers10);
                                break;
                            case "Alfpers11":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_ALFPERS11", entityTestataPersonalizzata.Alfpers11);
                                break;
                            case "Alfpers12":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_ALFPERS12", entityTestataPersonalizzata.Alfpers12);
                                break;
                            case "Datapers1":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_DATAPERS1", entityTestataPersonalizzata.Datapers1);
                                break;
                            case "Datapers2":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_DATAPERS2", entityTestataPersonalizzata.Datapers2);
                                break;
                            case "Datapers3":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_DATAPERS3", entityTestataPersonalizzata.Datapers3);
                                break;
                            case "Datapers4":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_DATAPERS4", entityTestataPersonalizzata.Datapers4);
                                break;
                            case "Datapers5":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_DATAPERS5", entityTestataPersonalizzata.Datapers5);
                                break;
                            case "Datapers6":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_DATAPERS6", entityTestataPersonalizzata.Datapers6);
                                break;
                            case "FlgPers1":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_FLGPERS1", entityTestataPersonalizzata.FlgPers1);
                                break;
                            case "FlgPers2":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_FLGPERS2", entityTestataPersonalizzata.FlgPers2);
                                break;
                            case "FlgPers3":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_FLGPERS3", entityTestataPersonalizzata.FlgPers3);
                                break;
                            case "FlgPers4":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_FLGPERS4", entityTestataPersonalizzata.FlgPers4);
                                break;
                            case "IndPers1":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_INDPERS1", entityTestataPersonalizzata.IndPers1);
                                break;
                            case "IndPers2":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_INDPERS2", entityTestataPersonalizzata.IndPers2);
                                break;
                            case "Numpers1":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_NUMPERS1", entityTestataPersonalizzata.Numpers1);
                                break;
                            case "Numpers2":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_NUMPERS2", entityTestataPersonalizzata.Numpers2);
                                break;
                            case "Numpers3":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_NUMPERS3", entityTestataPersonalizzata.Numpers3);
                                break;
                            case "Numpers4":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_NUMPERS4", entityTestataPersonalizzata.Numpers4);
                                break;
                            case "Numpers5":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_NUMPERS5", entityTestataPersonalizzata.Numpers5);
                                break;
                            case "Numpers6":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_NUMPERS6", entityTestataPersonalizzata.Numpers6);
                                break;
                            case "Numpers7":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_NUMPERS7", entityTestataPersonalizzata.Numpers7);
                                break;
                            case "Numpers8":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_NUMPERS8", entityTestataPersonalizzata.Numpers8);
                                break;
                            case "Numpers9":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_NUMPERS9", entityTestataPersonalizzata.Numpers9);
                                break;
                            case "Numpers10":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_NUMPERS10", entityTestataPersonalizzata.Numpers10);
                                break;
                            case "Numpers11":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_NUMPERS11", entityTestataPersonalizzata.Numpers11);
                                break;
                            case "Numpers12":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_NUMPERS12", entityTestataPersonalizzata.Numpers12);
                                break;
                            // Prog is treated like any other field: it is written only when
                            // modified, so an unmodified Prog leaves the new record's own value in
                            // place.
                            case "Prog":
                                boDoc.SetFieldValue(RecordsetType.DO17_DOCTESTA_AGG036, "DO17_PROG", entityTestataPersonalizzata.Prog);
                                break;
                            // Unrecognised property names fall through silently here, with no log
                            // entry, unlike the heading-reference method below.
                            default:
                                break;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Same rebuild pattern as the personalised header, applied to entity.TestataEstesa and the
        /// DO20_DOCTESTAEST recordset through AddNewDocTestaEst and ResetTestataEstesa.
        /// </summary>
        private void InternalPublishTestataEstesa(DocumentoTestataMG entity, IDocumentoService boDoc)
        {
            // As above, the reset is skipped on an empty recordset and runs even when
            // entity.TestataEstesa turns out to be null.
            if (boDoc.GetRecordCount(RecordsetType.DO20_DOCTESTAEST) != 0)
            {
                boDoc.ResetTestataEstesa();
            }
            if (entity.TestataEstesa != null)
            {
                foreach (DocumentoTestataEstesaMG entityTestataEstesa in entity.TestataEstesa)
                {
                    // Opens a fresh record for this element so the following SetFieldValue calls
                    // on DO20_DOCTESTAEST target it rather than the previous element's record.
                    boDoc.AddNewDocTestaEst(false);
                    // Writes are driven by the modified-property list. An element with no modified
                    // properties still gets a record, added by the call above, but no field is set
                    // on it.
                    foreach (string modifiedPropName in entityTestataEstesa.GetModifiedProperties())
                    {
                        // Property names map to "DO20_" plus the upper-cased name; FlgSt1, for
                        // example, goes to DO20_FLGST1.
                        switch (modifiedPropName)
                        {
                            case "Alfst1":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_ALFST1", entityTestataEstesa.Alfst1);
                                break;
                            case "Alfst2":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_ALFST2", entityTestataEstesa.Alfst2);
                                break;
                            case "Alfst3":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_ALFST3", entityTestataEstesa.Alfst3);
                                break;
                            case "Alfst4":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_ALFST4", entityTestataEstesa.Alfst4);
                                break;
                            case "Alfst5":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_ALFST5", entityTestataEstesa.Alfst5);
                                break;
                            case "Alfst6":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_ALFST6", entityTestataEstesa.Alfst6);
                                break;
                            case "Alfst7":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_ALFST7", entityTestataEstesa.Alfst7);
                                break;
                            case "Alfst8":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_ALFST8", entityTestataEstesa.Alfst8);
                                break;
                            case "Alfst9":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_ALFST9", entityTestataEstesa.Alfst9);
                                break;
                            case "Alfst10":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_ALFST10", entityTestataEstesa.Alfst10);
                                break;
                            case "Alfst11":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_ALFST11", entityTestataEstesa.Alfst11);
                                break;
                            case "Alfst12":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_ALFST12", entityTestataEstesa.Alfst12);
                                break;
                            case "Datast1":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_DATAST1", entityTestataEstesa.Datast1);
                                break;
                            case "Datast2":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_DATAST2", entityTestataEstesa.Datast2);
                                break;
                            case "Datast3":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_DATAST3", entityTestataEstesa.Datast3);
                                break;
                            case "Datast4":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_DATAST4", entityTestataEstesa.Datast4);
                                break;
                            case "Datast5":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_DATAST5", entityTestataEstesa.Datast5);
                                break;
                            case "Datast6":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_DATAST6", entityTestataEstesa.Datast6);
                                break;
                            case "FlgSt1":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_FLGST1", entityTestataEstesa.FlgSt1);
                                break;
                            case "FlgSt2":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_FLGST2", entityTestataEstesa.FlgSt2);
                                break;
                            case "FlgSt3":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_FLGST3", entityTestataEstesa.FlgSt3);
                                break;
                            case "FlgSt4":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_FLGST4", entityTestataEstesa.FlgSt4);
                                break;
                            case "IndSt1":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_INDST1", entityTestataEstesa.IndSt1);
                                break;
                            case "IndSt2":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_INDST2", entityTestataEstesa.IndSt2);
                                break;
                            case "Numst1":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_NUMST1", entityTestataEstesa.Numst1);
                                break;
                            case "Numst2":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_NUMST2", entityTestataEstesa.Numst2);
                                break;
                            case "Numst3":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_NUMST3", entityTestataEstesa.Numst3);
                                break;
                            case "Numst4":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_NUMST4", entityTestataEstesa.Numst4);
                                break;
                            case "Numst5":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_NUMST5", entityTestataEstesa.Numst5);
                                break;
                            case "Numst6":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_NUMST6", entityTestataEstesa.Numst6);
                                break;
                            case "Numst7":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_NUMST7", entityTestataEstesa.Numst7);
                                break;
                            case "Numst8":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_NUMST8", entityTestataEstesa.Numst8);
                                break;
                            case "Numst9":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_NUMST9", entityTestataEstesa.Numst9);
                                break;
                            case "Numst10":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_NUMST10", entityTestataEstesa.Numst10);
                                break;
                            case "Numst11":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_NUMST11", entityTestataEstesa.Numst11);
                                break;
                            case "Numst12":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_NUMST12", entityTestataEstesa.Numst12);
                                break;
                            // Prog is written only when modified, exactly like the data fields.
                            case "Prog":
                                boDoc.SetFieldValue(RecordsetType.DO20_DOCTESTAEST, "DO20_PROG", entityTestataEstesa.Prog);
                                break;
                            // Any other modified property is dropped without notice.
                            default:
                                break;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Applies heading references incrementally rather than rebuilding. Removed items are
        /// processed first, then every item still in the collection according to its InternalState,
        /// each ending with UpdateDocTestaRif.
        /// </summary>
        private void InternalPublishTestataHeadingReference(DocumentoTestataMG entity, IDocumentoService boDoc)
        {
            // Each removed item is looked up by the same five columns used for updates below, so
            // these five values identify one DO12_DOCTESTARIF record.
            foreach (HeadingReferenceDocumentMG entityHeadingReferenceDocumentMG in entity.HeadingReferenceDocumentMG.RemovedItems)
            {
                // The key values are inserted into the filter text through string.Format without
                // added quoting. With key values 1, 500, 2, 3 and 4 the filter reads
                // "DO12_DITTA_CG18 = 1 AND DO12_NUMREG_CO99 = 500 AND DO12_PROGRIF = 2 AND
                // DO12_INDTIPODOC = 3 AND DO12_INDSTIPODOC = 4".
                boDoc.RecordsetFilter(RecordsetType.DO12_DOCTESTARIF,
                                        string.Format("{0} = {1} AND {2} = {3} AND {4} = {5} AND {6} = {7} AND {8} = {9}",
                                                        "DO12_DITTA_CG18", entityHeadingReferenceDocumentMG.DittaCg18,
                                                        "DO12_NUMREG_CO99", entityHeadingReferenceDocumentMG.NumregCo99,
                                                        "DO12_PROGRIF", entityHeadingReferenceDocumentMG.ProgRif,
                                                        "DO12_INDTIPODOC", entityHeadingReferenceDocumentMG.IndTipodoc,
                                                        "DO12_INDSTIPODOC", entityHeadingReferenceDocumentMG.IndStipodoc));
                // The delete runs only when the filter matched at least one record, so a removed
                // item that was never stored is skipped without error.
                var exists = (boDoc.GetRecordCount(RecordsetType.DO12_DOCTESTARIF) > 0);
                if (exists)
                {
                    // The delete is issued while the filter is active, so it acts on the matched
                    // record, not on whatever record was current before.
                    boDoc.DeleteDocTestaRif();
                }
                // The filter is cleared on every pass, whether or not anything was deleted. The
                // next removed item and the add/update loop then start from the unfiltered
                // recordset.
                boDoc.RecordsetResetFilter(RecordsetType.DO12_DOCTESTARIF);
            }
            // Records whether a key filter is still active after the add-or-locate step, so it can
            // be cleared once the record is updated.
            bool exists2;
            foreach (HeadingReferenceDocumentMG entityHeadingReferenceDocumentMG in entity.HeadingReferenceDocumentMG)
            {
                // The flag is reset for every item, so a filter left by the previous item is never
                // cleared twice or wrongly assumed.
                exists2 = false;
                // An added item always gets a new record, and its key fields come only from the
                // modified-property writes below.
                if (entityHeadingReferenceDocumentMG.InternalState == State.Added)
                {
                    boDoc.AddNewDocTestaRif(false);
                }
                else if (entityHeadingReferenceDocumentMG.InternalState == State.ToUpdate)
                {
                    // An item to update is located by its five key values, built exactly as in the
                    // removal loop.
                    var filter = string.Format("{0} = {1} AND {2} = {3} AND {4} = {5} AND {6} = {7} AND {8} = {9}",
                                                "DO12_DITTA_CG18", entityHeadingReferenceDocumentMG.DittaCg18,
                                                "DO12_NUMREG_CO99", entityHeadingReferenceDocumentMG.NumregCo99,
                                                "DO12_PROGRIF", entityHeadingReferenceDocumentMG.ProgRif,
                                                "DO12_INDTIPODOC", entityHeadingReferenceDocumentMG.IndTipodoc,
                                                "DO12_INDSTIPODOC", entityHeadingReferenceDocumentMG.IndStipodoc);
                    boDoc.RecordsetFilter(RecordsetType.DO12_DOCTESTARIF, filter);
                    // When the key matches, the filter stays active so the writes below go to the
                    // found record, and exists2 stays true so it is cleared after the update.
                    exists2 = (boDoc.GetRecordCount(RecordsetType.DO12_DOCTESTARIF) > 0);
                    // A ToUpdate item with no stored match becomes an insert. The filter is
                    // dropped first so the new record is added to the full recordset, and exists2
                    // stays false because no filter remains to clear. Items in any other state
                    // skip both branches, and their writes go to whichever record is current.
                    if (!exists2)
                    {
                        boDoc.RecordsetResetFilter(RecordsetType.DO12_DOCTESTARIF);
                        boDoc.AddNewDocTestaRif(false);
                    }
                }
                // The modified names are copied to a list and sorted with the default string
                // comparer, so fields are written in a fixed alphabetical order. For example,
                // Datansconf is written before IndStipodoc, and IndStipodoc before ProgRif.
                var properties = entityHeadingReferenceDocumentMG.GetModifiedProperties().ToList();
                properties.Sort();
                foreach (string modifiedPropName in properties)
                {
                    // Names map to "DO12_" plus the upper-cased property name. Unlike the two
                    // header methods, unknown names are reported in the default branch instead of
                    // being silently dropped.
                    switch (modifiedPropName)
                    {
                        case "Datansconf":
                            boDoc.SetFieldValue(RecordsetType.DO12_DOCTESTARIF, "DO12_DATANSCONF", entityHeadingReferenceDocumentMG.Datansconf);
                            break;
                        case "Datansdoc":
                            boDoc.SetFieldValue(RecordsetType.DO12_DOCTESTARIF, "DO12_DATANSDOC", entityHeadingReferenceDocumentMG.Datansdoc);
                            break;
                        case "Datavsconf":
                            boDoc.SetFieldValue(RecordsetType.DO12_DOCTESTARIF, "DO12_DATAVSCONF", entityHeadingReferenceDocumentMG.Datavsconf);
                            break;
                        case "Datavsdoc":
                            boDoc.SetFieldValue(RecordsetType.DO12_DOCTESTARIF, "DO12_DATAVSDOC", entityHeadingReferenceDocumentMG.Datavsdoc);
                            break;
                        case "Fedatadoc":
                            boDoc.SetFieldValue(RecordsetType.DO12_DOCTESTARIF, "DO12_FEDATADOC", entityHeadingReferenceDocumentMG.Fedatadoc);
                            break;
                        case "Feiddoc":
                            boDoc.SetFieldValue(RecordsetType.DO12_DOCTESTARIF, "DO12_FEIDDOC", entityHeadingReferenceDocumentMG.Feiddoc);
                            break;
                        case "Feidsoggetto":
                            boDoc.SetFieldValue(RecordsetType.DO12_DOCTESTARIF, "DO12_FEIDSOGGETTO", entityHeadingReferenceDocumentMG.Feidsoggetto);
                            break;
                        case "FlgNsdocbis":
                            boDoc.SetFieldValue(RecordsetType.DO12_DOCTESTARIF, "DO12_FLGNSDOCBIS", entityHeadingReferenceDocumentMG.FlgNsdocbis);
                            break;
                        // IndStipodoc, IndTipodoc and ProgRif are part of the lookup key but are
                        // still written when modified; for an added item these writes are what set
                        // them on the new record.
                        case "IndStipodoc":
                            boDoc.SetFieldValue(RecordsetType.DO12_DOCTESTARIF, "DO12_INDSTIPODOC", entityHeadingReferenceDocumentMG.IndStipodoc);
                            break;
                        case "IndTipodoc":
                            boDoc.SetFieldValue(RecordsetType.DO12_DOCTESTARIF, "DO12_INDTIPODOC", entityHeadingReferenceDocumentMG.IndTipodoc);
                            break;
                        case "Notensdoc":
                            boDoc.SetFieldValue(RecordsetType.DO12_DOCTESTARIF, "DO12_NOTENSDOC", entityHeadingReferenceDocumentMG.Notensdoc);
                            break;
                        case "Notevsdoc":
                            boDoc.SetFieldValue(RecordsetType.DO12_DOCTESTARIF, "DO12_NOTEVSDOC", entityHeadingReferenceDocumentMG.Notevsdoc);
                            break;
                        case "Numnsdoc":
                            boDoc.SetFieldValue(RecordsetType.DO12_DOCTESTARIF, "DO12_NUMNSDOC", entityHeadingReferenceDocumentMG.Numnsdoc);
                            break;
                        case "Numvsdoc":
                            boDoc.SetFieldValue(RecordsetType.DO12_DOCTESTARIF, "DO12_NUMVSDOC", entityHeadingReferenceDocumentMG.Numvsdoc);
                            break;
                        case "ProgRif":
                            boDoc.SetFieldValue(RecordsetType.DO12_DOCTESTARIF, "DO12_PROGRIF", entityHeadingReferenceDocumentMG.ProgRif);
                            break;
                        case "Rifnsdoc":
                            boDoc.SetFieldValue(RecordsetType.DO12_DOCTESTARIF, "DO12_RIFNSDOC", entityHeadingReferenceDocumentMG.Rifnsdoc);
                            break;
                        case "Rifvsdoc":
                            boDoc.SetFieldValue(RecordsetType.DO12_DOCTESTARIF, "DO12_RIFVSDOC", entityHeadingReferenceDocumentMG.Rifvsdoc);
                            break;
                        case "Seznsdoc":
                            boDoc.SetFieldValue(RecordsetType.DO12_DOCTESTARIF, "DO12_SEZNSDOC", entityHeadingReferenceDocumentMG.Seznsdoc);
                            break;
                        // These three names are accepted but deliberately not written, and listing
                        // them keeps them out of the debug log in the default branch.
                        case "DittaCg18":
                        case "NumregCo99":
                        case "DO12_DOCTESTARIF":
                            break;
                        // Any other modified property is not saved. It is logged only when debug
                        // logging is enabled, and the item is still updated with the fields that
                        // were handled.
                        default:
                            if (FrameworkServices.Logger.IsDebugEnabled())
                            {
                                FrameworkServices.Logger.Debug("Attenzione proprietà di riga dati accompagnamento: {0} non gestita in salvataggio!!!", new object[] { modifiedPropName });
                            }
                            break;
                    }
                }
                // Commits the record that the add or filter step made current. It runs for every
                // item in the collection, including items in states other than Added or ToUpdate.
                boDoc.UpdateDocTestaRif();
                // The filter is cleared only on the path that found an existing record. The
                // not-found path already cleared it before adding, so each item leaves the
                // recordset unfiltered for the next one.
                if (exists2)
                {
                    boDoc.RecordsetResetFilter(RecordsetType.DO12_DOCTESTARIF);
                }
            }
        }
    }
}
