/*
 * Carries company-wide warehouse parameters for import: one company number and twenty-one nullable
 * Int16 flags. The constructor copies each argument into a get-only property. The list type
 * batches these records under the shared base list.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import;

namespace SolraDex.LogisticaNext.Services.LO_WareHouseData.DTO.Import
{
	#region ParGenWH

	[DataContract(Namespace = "")]
	public class ParGenWHImportDTO : BaseImportDTO
	{
		#region Properties

		[DataMember]
		public decimal CompanyCg18 { get; }

		/// <summary>
		/// Each flag is nullable, so one the caller omits stays null, which is distinct from 0.
		/// </summary>
		[DataMember]
		public Int16? FlgLot { get; }

		[DataMember]
		public Int16? FlgExpdate { get; }

		[DataMember]
		public Int16? FlgMadedate { get; }

		[DataMember]
		public Int16? FlgUnilot { get; }

		[DataMember]
		public Int16? FlgSn { get; }

		[DataMember]
		public Int16? FlgProj { get; }

		[DataMember]
		public Int16? FlgSproj { get; }

		[DataMember]
		public Int16? FlgNode { get; }

		[DataMember]
		public Int16? FlgWorkord { get; }

		[DataMember]
		public Int16? FlgSworkord { get; }

		[DataMember]
		public Int16? FlgSeason { get; }

		[DataMember]
		public Int16? FlgLine { get; }

		[DataMember]
		public Int16? FlgBath { get; }

		[DataMember]
		public Int16? FlgPiece { get; }

		[DataMember]
		public Int16? FlgPieceheight { get; }

		[DataMember]
		public Int16? FlgPersfield1 { get; }

		[DataMember]
		public Int16? FlgPersfield2 { get; }

		[DataMember]
		public Int16? FlgPersfield3 { get; }

		[DataMember]
		public Int16? FlgPersfield4 { get; }

		[DataMember]
		public Int16? FlgPersfield5 { get; }

		[DataMember]
		public Int16? FlgConfig { get; }

		#endregion

		#region Constructors

		/// <summary>
		/// Only the company and the operation type are required, in that order, and every flag
		/// defaults to null, so callers name the flags they set. For example, new
		/// ParGenWHImportDTO(1m, op, flgLot: 1, flgSn: 0) sets FlgLot to 1 and FlgSn to 0 and
		/// leaves the other nineteen flags null.
		/// </summary>
		public ParGenWHImportDTO(decimal companyCg18, ImportOperationType operationType, Int16? flgLot = null, Int16? flgExpdate = null, Int16? flgMadedate = null, Int16? flgUnilot = null, Int16? flgSn = null, Int16? flgProj = null, Int16? flgSproj = null, Int16? flgNode = null, Int16? flgWorkord = null, Int16? flgSworkord = null, Int16? flgSeason = null, Int16? flgLine = null, Int16? flgBath = null, Int16? flgPiece = null, Int16? flgPieceheight = null, Int16? flgPersfield1 = null, Int16? flgPersfield2 = null, Int16? flgPersfield3 = null, Int16? flgPersfield4 = null, Int16? flgPersfield5 = null, Int16? flgConfig = null) : base(operationType)
		{
			// Each assignment pairs a parameter with the property of the same name. Adding a flag
			// takes a [DataMember] property, a defaulted parameter and a line here.
			this.CompanyCg18 = companyCg18;
			this.FlgLot = flgLot;
			this.FlgExpdate = flgExpdate;
			this.FlgMadedate = flgMadedate;
			this.FlgUnilot = flgUnilot;
			this.FlgSn = flgSn;
			this.FlgProj = flgProj;
			this.FlgSproj = flgSproj;
			this.FlgNode = flgNode;
			this.FlgWorkord = flgWorkord;
			this.FlgSworkord = flgSworkord;
			this.FlgSeason = flgSeason;
			this.FlgLine = flgLine;
			this.FlgBath = flgBath;
			this.FlgPiece = flgPiece;
			this.FlgPieceheight = flgPieceheight;
			this.FlgPersfield1 = flgPersfield1;
			this.FlgPersfield2 = flgPersfield2;
			this.FlgPersfield3 = flgPersfield3;
			this.FlgPersfield4 = flgPersfield4;
			this.FlgPersfield5 = flgPersfield5;
			this.FlgConfig = flgConfig;
		}

		#endregion
	}

	[DataContract(Namespace = "")]
	public class ParGenWHImportListDTO : BaseImportListDTO<ParGenWHImportDTO>
	{
		#region Constructors

		public ParGenWHImportListDTO() { }

		#endregion
	}

	#endregion
}
