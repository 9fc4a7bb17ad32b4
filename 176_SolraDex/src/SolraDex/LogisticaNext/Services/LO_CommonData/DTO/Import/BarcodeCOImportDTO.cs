/*
 * Holds one barcode record for import, tied to a company, a part and a configuration, plus a batch
 * type for sending many records together.
 */
using System;
using System.Runtime.Serialization;

namespace SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import
{
	[DataContract(Namespace = "")]
	public class BarcodeCOImportDTO : BaseImportDTO
	{
		#region Properties

		[DataMember]
		public decimal CompanyCg18 { get; }

		[DataMember]
		public string Barcode { get; }

		[DataMember]
		public string PartLo66 { get; }

		[DataMember]
		public string ConfigLo87 { get; }

		[DataMember]
		public Int16? FlgPrintlabel { get; }

		[DataMember]
		public Int16? Barcodetype { get; }

		[DataMember]
		public Int16? IndSource { get; }

		[DataMember]
		public decimal? Piecesxpackage { get; }

		[DataMember]
		public Int16? FlgCheckdigit { get; }

		#endregion

		#region Constructors

		/// <summary>
		/// The barcode, part and configuration follow the operation type and company positionally.
		/// The five trailing nullable values default to null. For example, new
		/// BarcodeCOImportDTO(op, 1m, code, part, cfg) leaves FlgPrintlabel through FlgCheckdigit
		/// null rather than zero.
		/// </summary>
		public BarcodeCOImportDTO(ImportOperationType operationType, decimal companyCg18, string barcode, string partLo66, string configLo87, Int16? flgPrintlabel = null, Int16? barcodetype = null, Int16? indSource = null, decimal? piecesxpackage = null, Int16? flgCheckdigit = null) : base(operationType)
		{
			this.CompanyCg18 = companyCg18;
			this.Barcode = barcode;
			this.PartLo66 = partLo66;
			this.ConfigLo87 = configLo87;
			this.FlgPrintlabel = flgPrintlabel;
			this.Barcodetype = barcodetype;
			this.IndSource = indSource;
			this.Piecesxpackage = piecesxpackage;
			this.FlgCheckdigit = flgCheckdigit;
		}

		#endregion
	}

	[DataContract(Namespace = "")]
	public class BarcodeCOImportListDTO : BaseImportListDTO<BarcodeCOImportDTO>
	{
		#region Constructors

		public BarcodeCOImportListDTO() { }

		#endregion
	}
}
