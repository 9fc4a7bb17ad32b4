using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace SolraDex.Alyante.MG_WMSConnector
{
	/// <summary>
	/// A batch of warehouse movements sent by the WMS, grouped by movement header; the import
	/// service hands it, per company, to the external import program as JSON.
	/// </summary>
	[DataContract(Namespace = "")]
	public class WMSOperationsImportOpList
	{
		[DataMember]
		public List<WMSOperationsImportOpMaster> WhMovMasterList { get; set; }
	}

	/// <summary>
	/// The header of one warehouse movement of a company, with its rows.
	/// </summary>
	[DataContract(Namespace = "")]
	public class WMSOperationsImportOpMaster
	{
		[DataMember]
		public Int16? Cstype { get; set; }

		[DataMember]
		public Int32? Custsupp { get; set; }

		[DataMember]
		public Decimal Company { get; set; }

		[DataMember]
		public string Whopertype { get; set; }

		[DataMember]
		public Int64? ProcessId { get; set; }

		[DataMember]
		public string ProcessMasterkey { get; set; }

		[DataMember]
		public string ProcessType { get; set; }

		[DataMember]
		public Int16? StepProgrDet { get; set; }

		[DataMember]
		public Int16? Erpclos { get; set; }

		[DataMember]
		public Int16? IndEv { get; set; }

		[DataMember]
		public DateTime? refdate { get; set; }

		[DataMember]
		public Int64? refdocnr { get; set; }

		[DataMember]
		public DateTime? regdate { get; set; }

		[DataMember]
		public String refnote { get; set; }

		[DataMember]
		public List<WMSOperationsImportOpDetail> WhMovDetailList { get; set; }
	}

	/// <summary>
	/// One row of a warehouse movement: article, lot, quantities and the references of the WMS.
	/// </summary>
	[DataContract(Namespace = "")]
	public class WMSOperationsImportOpDetail
	{
		[DataMember]
		public string Bath { get; set; }

		[DataMember]
		public Decimal? Blockqty1 { get; set; }

		[DataMember]
		public Decimal? Blockqty2 { get; set; }

		[DataMember]
		public string Container { get; set; }

		[DataMember]
		public Decimal? Contresqty1 { get; set; }

		[DataMember]
		public Decimal? Contresqty2 { get; set; }

		[DataMember]
		public Decimal? Custresqty1 { get; set; }

		[DataMember]
		public Decimal? Custresqty2 { get; set; }

		[DataMember]
		public Int64 Id { get; set; }

		[DataMember]
		public Int16 IsLoadForTransfer { get; set; }

		[DataMember]
		public Int16 IsUnloadForTransfer { get; set; }

		[DataMember]
		public string Line { get; set; }

		[DataMember]
		public DateTime Movdate { get; set; }

		[DataMember]
		public string Node { get; set; }

		[DataMember]
		public string Note { get; set; }

		[DataMember]
		public string Package { get; set; }

		[DataMember]
		public string Parentcont { get; set; }

		[DataMember]
		public string PartConfig { get; set; }

		[DataMember]
		public string Part { get; set; }

		[DataMember]
		public Decimal? Pers1qty1 { get; set; }

		[DataMember]
		public Decimal? Pers1qty2 { get; set; }

		[DataMember]
		public Decimal? Pers2qty1 { get; set; }

		[DataMember]
		public Decimal? Pers2qty2 { get; set; }

		[DataMember]
		public Decimal? Pers3qty1 { get; set; }

		[DataMember]
		public Decimal? Pers3qty2 { get; set; }

		[DataMember]
		public Decimal? Pers4qty1 { get; set; }

		[DataMember]
		public Decimal? Pers4qty2 { get; set; }

		[DataMember]
		public Decimal? Pers5qty1 { get; set; }

		[DataMember]
		public Decimal? Pers5qty2 { get; set; }

		[DataMember]
		public string Persfield1 { get; set; }

		[DataMember]
		public string Persfield2 { get; set; }

		[DataMember]
		public string Persfield3 { get; set; }

		[DataMember]
		public string Persfield4 { get; set; }

		[DataMember]
		public string Persfield5 { get; set; }

		[DataMember]
		public Decimal? Persresqty1 { get; set; }

		[DataMember]
		public Decimal? Persresqty2 { get; set; }

		[DataMember]
		public Decimal? Phasecode { get; set; }

		[DataMember]
		public string Piece { get; set; }

		[DataMember]
		public Decimal? Pieceheight { get; set; }

		[DataMember]
		public Decimal? Prodresqty1 { get; set; }

		[DataMember]
		public Decimal? Prodresqty2 { get; set; }

		[DataMember]
		public int? ProgRow { get; set; }

		[DataMember]
		public int? ProgSubrow { get; set; }

		[DataMember]
		public string Project { get; set; }

		[DataMember]
		public Decimal? Qcresqty1 { get; set; }

		[DataMember]
		public Decimal? Qcresqty2 { get; set; }

		[DataMember]
		public string Reason { get; set; }

		[DataMember]
		public Int16 ReasonSign { get; set; }

		[DataMember]
		public string Regnr { get; set; }

		[DataMember]
		public string Regnrgen { get; set; }

		[DataMember]
		public string Season { get; set; }

		[DataMember]
		public string Sproject { get; set; }

		[DataMember]
		public Decimal? Stockqty1 { get; set; }

		[DataMember]
		public Decimal? Stockqty2 { get; set; }

		[DataMember]
		public string Sworkorder { get; set; }

		[DataMember]
		public string Um1 { get; set; }

		[DataMember]
		public string Um2 { get; set; }

		[DataMember]
		public string Whdep { get; set; }

		[DataMember]
		public string Workorder { get; set; }

		[DataMember]
		public string OperatorCode { get; set; }

		[DataMember]
		public string OperatorName { get; set; }

		[DataMember]
		public string OperatorSurname { get; set; }

		[DataMember]
		public String Lot { get; set; }

		[DataMember]
		public DateTime? LotExpdate { get; set; }

		[DataMember]
		public DateTime? LotMadedate { get; set; }

		[DataMember]
		public DateTime? LotCredate { get; set; }

		[DataMember]
		public DateTime? LotRetestdate { get; set; }

		[DataMember]
		public String LotDescription { get; set; }

		[DataMember]
		public Guid LotGuid { get; set; }

		[DataMember]
		public Int16 LotIndSource { get; set; }

		[DataMember]
		public String LotNote { get; set; }

		[DataMember]
		public String LotSuppLot { get; set; }

		[DataMember]
		public String Sn { get; set; }

		[DataMember]
		public String SnDescription { get; set; }

		[DataMember]
		public String SnNote { get; set; }

		[DataMember]
		public Int64 Whoper { get; set; }

		[DataMember]
		public Decimal? Qty1 { get; set; }

		[DataMember]
		public Decimal? Qty2 { get; set; }

		[DataMember]
		public Int64? ProcessRow { get; set; }

		[DataMember]
		public Int32? ProcessRowProg { get; set; }

		[DataMember]
		public Int32? ProcessRowProgSubrow { get; set; }

		[DataMember]
		public Decimal? ProcessRowPhaseCode { get; set; }

		[DataMember]
		public string ProcessRowRegNr { get; set; }

		[DataMember]
		public string ProcessRowRegNrGen { get; set; }
	}
}
