/*
 * Copies the two kinds of sub-rows attached to a warehouse document body line, RigaPersonalizzata
 * and RigaEstesa, from a DocumentoCorpoMG entity into an IDocumentoService. The two methods follow
 * the same path. Each resets the matching recordset in the service when it already has rows. It
 * then walks the entity's collection, appends one service row per element and writes only the
 * properties that element reports as modified, each to a column named after the property. The
 * methods share no state and can be called in either order. Inside each loop, though, the field
 * writes must follow the AddNew call for their element, because SetFieldValue is given no row
 * index.
 */
using SolraDex.AlyCE;
using SolraDex.AlyCE.Interop.ClientServices;

using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.LongOperation;
using SolraDex.AlyCE.Shared.RealTime;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.Shared.Contracts.Common;
using SolraDex.AlyCE.Services.Contracts;
using SolraDex.AlyCE.MetaData;


namespace SolraDex.Alyante.Biz.MG_Documenti
{
	public partial class DocumentoTestataMGBiz : BaseBizWithDMS<DocumentoTestataMG, DocumentoTestataMG.DocumentoTestataMGKey, DocumentoTestataMGSet>, IDocumentoTestataMGBiz
	{
		/// <summary>
		/// Makes the RigaPersonalizzata recordset in boDoc mirror entity.RigaPersonalizzata.
		/// Columns of a new row that the helper never marked as modified get no value from this
		/// method.
		/// </summary>
		private void InternalPublishRigaPersonalizzata(Alyante.MG_Documenti.DocumentoCorpoMG entity, IDocumentoService boDoc)
		{
			// The reset is called only when the service reports a non-zero record count, so an
			// empty recordset goes straight to the add loop.
			if (boDoc.GetRecordCount(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata) != 0)
			{
				boDoc.ResetRigaPersonalizzata();
			}

			// A null collection adds no rows, but the reset above has already run by this point.
			// An empty collection behaves the same way.
			if (entity.RigaPersonalizzata != null)
			{
				// Rows are appended in the collection's enumeration order. Two helpers with
				// identical values still produce two separate rows.
				foreach (Alyante.MG_Documenti.DocumentoCorpoPersonalizzatoMG helper in entity.RigaPersonalizzata)
				{
					// The row is appended before any field is written, and once per helper even
					// when the helper has no modified properties. For example, a list of three
					// helpers where only one was edited still gives three AddNewDocCorpoPers
					// calls.
					boDoc.AddNewDocCorpoPers(false);

					// Only modified properties are sent. A helper where just Alfpers3 and Numpers1
					// were set makes exactly two SetFieldValue calls, to DO35_ALFPERS3 and
					// DO35_NUMPERS1. Its other columns are not touched here.
					foreach (string propertyName in helper.GetModifiedProperties())
					{
						// Each column name is "DO35_" followed by the property name in upper case,
						// such as FlgPers2 to DO35_FLGPERS2. The cases are 12 Alfpers, 6 Datapers,
						// 4 FlgPers, 2 IndPers, 12 Numpers and Prog, 37 in all. Matching is exact
						// and case-sensitive, and a modified property name with no case is skipped
						// without error.
						switch (propertyName)
						{
							case "Alfpers1":
								// Every case passes the same recordset type, so all writes land in
								// RigaPersonalizzata and never in RigaEstesa.
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_ALFPERS1", helper.Alfpers1);
								break;
							case "Alfpers2":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_ALFPERS2", helper.Alfpers2);
								break;
							case "Alfpers3":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_ALFPERS3", helper.Alfpers3);
								break;
							case "Alfpers4":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_ALFPERS4", helper.Alfpers4);
								break;
							case "Alfpers5":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_ALFPERS5", helper.Alfpers5);
								break;
							case "Alfpers6":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_ALFPERS6", helper.Alfpers6);
								break;
							case "Alfpers7":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_ALFPERS7", helper.Alfpers7);
								break;
							case "Alfpers8":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_ALFPERS8", helper.Alfpers8);
								break;
							case "Alfpers9":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_ALFPERS9", helper.Alfpers9);
								break;
							case "Alfpers10":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_ALFPERS10", helper.Alfpers10);
								break;
							case "Alfpers11":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_ALFPERS11", helper.Alfpers11);
								break;
							case "Alfpers12":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_ALFPERS12", helper.Alfpers12);
								break;
							// The Datapers values go through the same SetFieldValue call as the
							// string and number fields, with no conversion in this method.
							case "Datapers1":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_DATAPERS1", helper.Datapers1);
								break;
							case "Datapers2":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_DATAPERS2", helper.Datapers2);
								break;
							case "Datapers3":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_DATAPERS3", helper.Datapers3);
								break;
							case "Datapers4":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_DATAPERS4", helper.Datapers4);
								break;
							case "Datapers5":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_DATAPERS5", helper.Datapers5);
								break;
							case "Datapers6":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_DATAPERS6", helper.Datapers6);
								break;
							case "FlgPers1":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_FLGPERS1", helper.FlgPers1);
								break;
							case "FlgPers2":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_FLGPERS2", helper.FlgPers2);
								break;
							case "FlgPers3":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_FLGPERS3", helper.FlgPers3);
								break;
							case "FlgPers4":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_FLGPERS4", helper.FlgPers4);
								break;
							case "IndPers1":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_INDPERS1", helper.IndPers1);
								break;
							case "IndPers2":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_INDPERS2", helper.IndPers2);
								break;
							// Numpers1 to Numpers12 follow the same pattern. Adding a thirteenth
							// property would need its own case here, or its value would never
							// reach the service.
							case "Numpers1":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_NUMPERS1", helper.Numpers1);
								break;
							case "Numpers2":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_NUMPERS2", helper.Numpers2);
								break;
							case "Numpers3":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_NUMPERS3", helper.Numpers3);
								break;
							case "Numpers4":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_NUMPERS4", helper.Numpers4);
								break;
							case "Numpers5":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_NUMPERS5", helper.Numpers5);
								break;
							case "Numpers6":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_NUMPERS6", helper.Numpers6);
								break;
							case "Numpers7":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_NUMPERS7", helper.Numpers7);
								break;
							case "Numpers8":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_NUMPERS8", helper.Numpers8);
								break;
							case "Numpers9":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_NUMPERS9", helper.Numpers9);
								break;
							case "Numpers10":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_NUMPERS10", helper.Numpers10);
								break;
							case "Numpers11":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_NUMPERS11", helper.Numpers11);
								break;
							case "Numpers12":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_NUMPERS12", helper.Numpers12);
								break;
							// Prog is written only when the helper marks it as modified, like any
							// other field. This method does not compute or number it.
							case "Prog":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaPersonalizzata, "DO35_PROG", helper.Prog);
								break;
						}
					}
				}
			}
		}

		/// <summary>
		/// Mirrors InternalPublishRigaPersonalizzata for entity.RigaEstesa. It uses the RigaEstesa
		/// recordset type, the AddNewDocCorpoEst row call and the "DO36_" column prefix.
		/// </summary>
		private void InternalPublishRigaEstesa(Alyante.MG_Documenti.DocumentoCorpoMG entity, IDocumentoService boDoc)
		{
			// As in the other method, the reset runs only when the service already holds
			// RigaEstesa rows.
			if (boDoc.GetRecordCount(Alyante.MG_Documenti.RecordsetType.RigaEstesa) != 0)
			{
				boDoc.ResetRigaEstesa();
			}

			// When RigaEstesa is null or empty, no rows are added, though the reset above has
			// already been applied.
			if (entity.RigaEstesa != null)
			{
				// Each DocumentoCorpoEstesoMG yields exactly one appended row, in enumeration
				// order.
				foreach (Alyante.MG_Documenti.DocumentoCorpoEstesoMG helper in entity.RigaEstesa)
				{
					// The row is added before its fields are written, because SetFieldValue names
					// no row. Moving this call below the inner loop would send the writes
					// somewhere other than the new row.
					boDoc.AddNewDocCorpoEst(false);

					// Only modified properties are written. A helper with only Datast2 changed
					// makes a single SetFieldValue call, to DO36_DATAST2.
					foreach (string propertyName in helper.GetModifiedProperties())
					{
						// Each column is "DO36_" plus the upper-cased property name, such as
						// IndSt1 to DO36_INDST1. The cases are 12 Alfst, 6 Datast, 4 FlgSt, 2
						// IndSt, 12 Numst and Prog. Names are compared case-sensitively, and a
						// property name with no case is skipped.
						switch (propertyName)
						{
							case "Alfst1":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_ALFST1", helper.Alfst1);
								break;
							case "Alfst2":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_ALFST2", helper.Alfst2);
								break;
							case "Alfst3":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_ALFST3", helper.Alfst3);
								break;
							case "Alfst4":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_ALFST4", helper.Alfst4);
								break;
							case "Alfst5":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_ALFST5", helper.Alfst5);
								break;
							case "Alfst6":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_ALFST6", helper.Alfst6);
								break;
							case "Alfst7":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_ALFST7", helper.Alfst7);
								break;
							case "Alfst8":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_ALFST8", helper.Alfst8);
								break;
							case "Alfst9":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_ALFST9", helper.Alfst9);
								break;
							case "Alfst10":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_ALFST10", helper.Alfst10);
								break;
							case "Alfst11":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_ALFST11", helper.Alfst11);
								break;
							case "Alfst12":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_ALFST12", helper.Alfst12);
								break;
							// The date fields pass straight through to SetFieldValue like the
							// other kinds, with no formatting in this method.
							case "Datast1":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_DATAST1", helper.Datast1);
								break;
							case "Datast2":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_DATAST2", helper.Datast2);
								break;
							case "Datast3":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_DATAST3", helper.Datast3);
								break;
							case "Datast4":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_DATAST4", helper.Datast4);
								break;
							case "Datast5":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_DATAST5", helper.Datast5);
								break;
							case "Datast6":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_DATAST6", helper.Datast6);
								break;
							case "FlgSt1":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_FLGST1", helper.FlgSt1);
								break;
							case "FlgSt2":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_FLGST2", helper.FlgSt2);
								break;
							case "FlgSt3":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_FLGST3", helper.FlgSt3);
								break;
							case "FlgSt4":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_FLGST4", helper.FlgSt4);
								break;
							case "IndSt1":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_INDST1", helper.IndSt1);
								break;
							case "IndSt2":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_INDST2", helper.IndSt2);
								break;
							// The Numst cases run from 1 to 12. A helper property outside this
							// range has no case and is skipped without error.
							case "Numst1":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_NUMST1", helper.Numst1);
								break;
							case "Numst2":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_NUMST2", helper.Numst2);
								break;
							case "Numst3":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_NUMST3", helper.Numst3);
								break;
							case "Numst4":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_NUMST4", helper.Numst4);
								break;
							case "Numst5":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_NUMST5", helper.Numst5);
								break;
							case "Numst6":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_NUMST6", helper.Numst6);
								break;
							case "Numst7":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_NUMST7", helper.Numst7);
								break;
							case "Numst8":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_NUMST8", helper.Numst8);
								break;
							case "Numst9":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_NUMST9", helper.Numst9);
								break;
							case "Numst10":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_NUMST10", helper.Numst10);
								break;
							case "Numst11":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_NUMST11", helper.Numst11);
								break;
							case "Numst12":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_NUMST12", helper.Numst12);
								break;
							// Prog is copied only when marked modified. This method assigns it no
							// value of its own.
							case "Prog":
								boDoc.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaEstesa, "DO36_PROG", helper.Prog);
								break;
						}
					}
				}
			}
		}
	}
}
