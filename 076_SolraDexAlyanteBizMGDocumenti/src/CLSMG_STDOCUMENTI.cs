/*
 * Describes a document printing and archiving component reached through interop types
 * (IConnection, IRecordset). It extends IDisposable and CLSMG_STDOCUMENTIEvents, so an
 * implementation must also be disposable and expose the fax, media, mail and data-transfer events.
 * Most inputs travel through settable properties (company, document identifiers, filters, copies,
 * export format, report paths), and the action methods read that shared state. The archive methods
 * are the exception: each takes its document directly, either as fstrNumreg or, in one case, as a
 * GUID.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Interop;
using SolraDex.AlyCE.LongOperationEngine;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.Alyante.CO_Extendibility;

namespace SolraDex.Alyante.Biz.MG_Documenti
{
	/// <summary>
	/// Any implementer must also provide the four events declared in CLSMG_STDOCUMENTIEvents and a
	/// Dispose method.
	/// </summary>
	internal interface CLSMG_STDOCUMENTI : IDisposable, CLSMG_STDOCUMENTIEvents
	{
		object ActiveInterface { get; set; }

		IConnection ADOConnection { get; set; }

		string ADOConnectionString { get; set; }

		/// <summary>
		/// CodiceDitta, CodiceDocumento, TipoDocumento and SottotipoDocumento are typed object, so
		/// the interface does not constrain what type of value callers store.
		/// </summary>
		object CodiceDitta { get; set; }

		object CodiceDocumento { get; set; }

		object TipoDocumento { get; set; }

		object SottotipoDocumento { get; set; }

		string CondizioneWhere { get; set; }

		/// <summary>
		/// Set independently of CondizioneWhere; the interface does nothing to keep the two
		/// conditions consistent.
		/// </summary>
		string CondizioneWherePerCrystal { get; set; }

		string CondizioneOrderBy { get; set; }

		int TipoSostituzione { get; set; }

		int itaest { get; set; }

		int AggiornaFlagStampato { get; set; }

		DateTime DataInizioTrasp { get; set; }

		int OraInizioTrasp { get; set; }

		object FAXCodiceDest { get; set; }

		int FAXTipoCodiceDest { get; set; }

		bool StampaDifferita { get; set; }

		bool RichiestaOpzioniStampa { get; set; }

		object NomeReportPreferenziale { get; set; }

		object NomeTabellaDiAppoggioNumReg { get; set; }

		object FiltroTabellaDiAppoggioNumReg { get; set; }

		object FiltroTabellaDiAppoggioNumReg_Crystal { get; set; }

		object GuidDaCallingform { get; set; }

		object PercorsoPreferenziale { get; set; }

		string NomeReportPersXSchedETeamportal { get; set; }

		string PathReportPersXSchedETeamportal { get; set; }

		long Stato { get; set; }

		object Descrizione { get; set; }

		ICollection ParametriStampa { get; set; }

		bool StRifTestata { get; set; }

		bool StRifCLav { get; set; }

		bool StArtPadre { get; set; }

		bool StDettFasi { get; set; }

		bool StDtIniFinLav { get; set; }

		bool Continua { get; set; }

		/// <summary>
		/// All INFO_ values are strings, including the dates, so any date formatting is left to
		/// whoever sets them.
		/// </summary>
		string INFO_TipoDoc { get; set; }

		string INFO_NumReg { get; set; }

		string INFO_NumDoc { get; set; }

		string INFO_SezDoc { get; set; }

		string INFO_CliFor { get; set; }

		string INFO_DataDoc { get; set; }

		string INFO_DataReg { get; set; }

		string INFO_TipoDocNumeaz { get; set; }

		string INFO_RagSocClifor { get; set; }

		bool IsScheduled { get; set; }

		bool IsTeamPortal { get; set; }

		string PathExportTP { get; set; }

		string FileNameExportTP { get; set; }

		int TipoRaggruppamentoTP { get; set; }

		bool SchedulatoReportNonPreferenziale { get; set; }

		bool NDiCopieFisso { get; set; }

		int CopieDocumento { get; set; }

		bool StampaDescrCopie { get; set; }

		string Diretta_TitoloStampa { get; set; }

		string Diretta_NomeStampante { get; set; }

		/// <summary>
		/// Typed with the tsTipoEsportazione enum from UCOMEvents.cs.
		/// </summary>
		tsTipoEsportazione FormatoEsportazioneStampa { get; set; }

		string NomeFileDaGenerare { get; set; }

		string PercorsoFileDaGenerare { get; set; }

		string Agente { get; set; }

		string INFO_GUIDdoc { get; set; }

		/// <summary>
		/// OggettoReportCD is the only property in the interface without a setter.
		/// </summary>
		object OggettoReportCD { get; }

		object TerminateObjects();

		void StampaDocumenti(bool SostDataInizTrasp);

		void FaxaDocumenti(bool SostDataInizTrasp);

		IRecordset ImpostaRecordsetStampaScadenze();

		IRecordset ImpostaRecordsetStampaMovIva();

		string DateDB(object fvar_Data);

		void StampaSchedaTrasporto();

		/// <summary>
		/// C# binds optional-parameter defaults at the call site, so changing these false defaults
		/// only affects callers compiled after the change.
		/// </summary>
		void StampaDocumento(string fstrNumreg, bool ForzaRichiestaOpzioniDiStampa = false, bool fbolAggiornaFlagDocumentoStampato = false);

		void ArchiviaDocumento(string fstrNumreg);

		/// <summary>
		/// Unlike the other archive methods, this one identifies the document by GUID rather than
		/// by fstrNumreg.
		/// </summary>
		void InvalidaDocumentoArchiviatoGUID(string GUIDdocumento);

		void InvalidaDocumentoArchiviato(string fstrNumreg);

		void VisualizzaDocumentoArchiviato(string fstrNumreg);

		/// <summary>
		/// Takes an explicit destination folder and file name, while EsportaDocumento below takes
		/// only fstrNumreg.
		/// </summary>
		void EsportaDocumentoArchiviato(string fstrNumreg, string DestinationPath, string DestinationFileName);

		void AggiornaDocumentoArchiviato(string fstrNumreg);

		void RigeneraDocumentoArchiviato(string fstrNumreg);

		void EsportaDocumento(string fstrNumreg);
	}
}
