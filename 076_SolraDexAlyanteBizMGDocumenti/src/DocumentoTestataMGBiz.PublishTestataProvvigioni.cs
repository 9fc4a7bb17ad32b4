/*
 * Copies the changed properties of each item in a DocumentoTestataProvvigioniMGSet onto its
 * matching row of the TestataProvvigioni recordset held by an IDocumentoService. Each item is
 * matched by its IdagenteMg17 value. Existence is checked first, then RecordsetFind positions the
 * recordset so the following SetFieldValue calls write to that row. Only properties reported by
 * GetModifiedProperties are written, each to its DO21_ column, and items with no matching row are
 * skipped rather than added.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.Alyante.Biz.MG_Documenti
{
	public partial class DocumentoTestataMGBiz
	{
			private void InternalPublishTestataProvvigioni(DocumentoTestataProvvigioniMGSet entity, IDocumentoService boDoc)
			{
				// A null set is a no-op; an empty set runs the loop zero times with the same
				// effect.
				if (entity == null)
				{
					return;
				}
				foreach (DocumentoTestataProvvigioniMG doc in entity)
				{
					// The filter is built from the agent id, e.g. IdagenteMg17 = 42 gives
					// "DO21_IDAGENTE_MG17 = 42".
					if (boDoc.RecordsetRecordExists(RecordsetType.TestataProvvigioni, String.Format("{0} = {1}", "DO21_IDAGENTE_MG17", doc.IdagenteMg17)))
					{
						// Positions the current row; the SetFieldValue calls below depend on this
						// position.
						boDoc.RecordsetFind(RecordsetType.TestataProvvigioni, String.Format("{0} = {1}", "DO21_IDAGENTE_MG17", doc.IdagenteMg17));
						Boolean isModified = false;
						// Tracks whether any field other than the notes has been written for this
						// row.
						List<string> modifiedList = doc.GetModifiedProperties().ToList();
						foreach (String s in modifiedList)
						{
							switch (s)
							{
								// The match key itself can be rewritten here, which moves the row
								// out of the filter used above.
								case "IdagenteMg17":
									boDoc.SetFieldValue(RecordsetType.TestataProvvigioni, "DO21_IDAGENTE_MG17", doc.IdagenteMg17);
									isModified = true;
									break;
								case "AnnoPa23":
									boDoc.SetFieldValue(RecordsetType.TestataProvvigioni, "DO21_ANNO_PA23", doc.AnnoPa23);
									isModified = true;
									break;
								case "FlgPers":
									boDoc.SetFieldValue(RecordsetType.TestataProvvigioni, "DO21_FLGPERS", doc.FlgPers);
									isModified = true;
									break;
								case "FlgProvsosp":
									boDoc.SetFieldValue(RecordsetType.TestataProvvigioni, "DO21_FLGPROVSOSP", doc.FlgProvsosp);
									isModified = true;
									break;
								case "FlgSt":
									boDoc.SetFieldValue(RecordsetType.TestataProvvigioni, "DO21_FLGST", doc.FlgSt);
									isModified = true;
									break;
								case "FlgStarcred":
									boDoc.SetFieldValue(RecordsetType.TestataProvvigioni, "DO21_FLGSTARCRED", doc.FlgStarcred);
									isModified = true;
									break;
								case "FlgStenas":
									boDoc.SetFieldValue(RecordsetType.TestataProvvigioni, "DO21_FLGSTENAS", doc.FlgStenas);
									isModified = true;
									break;
								case "IdmediaCg99":
									boDoc.SetFieldValue(RecordsetType.TestataProvvigioni, "DO21_IDMEDIA_CG99", doc.IdmediaCg99);
									isModified = true;
									break;
								case "Imponprov":
									boDoc.SetFieldValue(RecordsetType.TestataProvvigioni, "DO21_IMPONPROV", doc.Imponprov);
									isModified = true;
									break;
								case "ImponprovVal":
									boDoc.SetFieldValue(RecordsetType.TestataProvvigioni, "DO21_IMPONPROV_VAL", doc.ImponprovVal);
									isModified = true;
									break;
								case "Imporprov":
									boDoc.SetFieldValue(RecordsetType.TestataProvvigioni, "DO21_IMPORPROV", doc.Imporprov);
									isModified = true;
									break;
								case "ImporprovVal":
									boDoc.SetFieldValue(RecordsetType.TestataProvvigioni, "DO21_IMPORPROV_VAL", doc.ImporprovVal);
									isModified = true;
									break;
								case "IndPers":
									boDoc.SetFieldValue(RecordsetType.TestataProvvigioni, "DO21_INDPERS", doc.IndPers);
									isModified = true;
									break;
								case "IndSt":
									boDoc.SetFieldValue(RecordsetType.TestataProvvigioni, "DO21_INDST", doc.IndSt);
									isModified = true;
									break;
								case "IndTipomov":
									boDoc.SetFieldValue(RecordsetType.TestataProvvigioni, "DO21_INDTIPOMOV", doc.IndTipomov);
									isModified = true;
									break;
								// A change to Noteprov alone writes the notes but leaves
								// isModified false, so DO21_FLGPROVVAR is not set.
								case "Noteprov":
									boDoc.SetFieldValue(RecordsetType.TestataProvvigioni, "DO21_NOTEPROV", doc.Noteprov);
									break;
								case "Provmedia":
									boDoc.SetFieldValue(RecordsetType.TestataProvvigioni, "DO21_PROVMEDIA", doc.Provmedia);
									isModified = true;
									break;
								case "TrimestrePa23":
									boDoc.SetFieldValue(RecordsetType.TestataProvvigioni, "DO21_TRIMESTRE_PA23", doc.TrimestrePa23);
									isModified = true;
									break;
							}
						}
						// For example, with Noteprov and Imponprov both modified, both fields are
						// written and DO21_FLGPROVVAR becomes 1; with only Noteprov it stays
						// untouched.
						if (isModified)
						{
							boDoc.SetFieldValue(RecordsetType.TestataProvvigioni, "DO21_FLGPROVVAR", 1);
						}
					}
				}
			}
	}
}
