/*
 * Carries a master part record to import: a company, a part code and a description, plus
 * classification codes for family, subfamily, group and subgroup. It also holds units of measure
 * with a conversion factor, many Int16 indicators and flags, a shelf life, an internal code, a
 * dismiss date and an optional Guid. The constructor copies its arguments into get-only properties
 * and applies no checks or defaults. The list type batches these records under the shared base
 * list.
 */
using System;
using System.Runtime.Serialization;

namespace SolraDex.LogisticaNext.Services.LO_CommonData.DTO.Import
{
	[DataContract(Namespace = "")]
	public class MasterpartCOImportDTO : BaseImportDTO
	{
		#region Properties
		[DataMember]
		public decimal CompanyCg18 { get; }

		[DataMember]
		public string Part { get; }

		[DataMember]
		public string Description { get; }

		[DataMember]
		public string Family { get; }

		[DataMember]
		public string Subfamily { get; }

		[DataMember]
		public string Group { get; }

		[DataMember]
		public string Subgroup { get; }

		/// <summary>
		/// Um1 and Um2 are plain strings, and IndUm2 is passed separately, so nothing here ties the
		/// second unit to its indicator.
		/// </summary>
		[DataMember]
		public string Um1 { get; }

		[DataMember]
		public Int16? IndUm2 { get; }

		[DataMember]
		public string Um2 { get; }

		[DataMember]
		public Int16? IndFatConv { get; }

		/// <summary>
		/// FattConv is a nullable decimal. When it is omitted it stays null instead of becoming
		/// zero or one.
		/// </summary>
		[DataMember]
		public decimal? FattConv { get; }

		[DataMember]
		public Int16? IndCalcQty1 { get; }

		[DataMember]
		public Int16? IndCalcQty2 { get; }

		[DataMember]
		public Int16? IndCnfig { get; }

		[DataMember]
		public Int16? IndLot { get; }

		[DataMember]
		public Int16? IndExpdatlot { get; }

		[DataMember]
		public Int16? IndMov { get; }

		[DataMember]
		public Int16? IndSn { get; }

		[DataMember]
		public Int16? IndPallet { get; }

		[DataMember]
		public Int16? IndProj { get; }

		[DataMember]
		public Int16? IndFashion { get; }

		/// <summary>
		/// ShelfLife is an Int16, so it holds at most 32767. A larger value cannot be passed
		/// without a cast that fails or wraps.
		/// </summary>
		[DataMember]
		public Int16? ShelfLife { get; }

		[DataMember]
		public Int16? IndUmShelfLife { get; }

		[DataMember]
		public string InternalCode { get; }

		[DataMember]
		public Int16? FlgMultPack { get; }

		[DataMember]
		public Int16? FlgWeightLoss { get; }

		[DataMember]
		public Int16? FlgStockout { get; }

		[DataMember]
		public Int16? FlgPartCust { get; }

		[DataMember]
		public Int16? FlgPartSupp { get; }

		[DataMember]
		public DateTime? DismissDate { get; }

		/// <summary>
		/// A record built without a Guid carries null, not Guid.Empty.
		/// </summary>
		[DataMember]
		public Guid? Guid { get; }

		#endregion

		#region Constructors

		/// <summary>
		/// Only the operation type, company, part and description are required. The other
		/// twenty-nine parameters default to null, so callers usually name them. For example, new
		/// MasterpartCOImportDTO(op, 1m, "P1", "Desc", um1: "KG", indLot: 1) leaves every other
		/// optional member null.
		/// </summary>
		public MasterpartCOImportDTO(ImportOperationType operationType, decimal companyCg18, string part, string description, string family = null, string subfamily = null, string group = null, string subgroup = null, string um1 = null, Int16? indUm2 = null, string um2 = null, Int16? indFatConv = null, decimal? fattConv = null, Int16? indCalcQty1 = null, Int16? indCalcQty2 = null, Int16? indCnfig = null, Int16? indLot = null, Int16? indExpdatlot = null, Int16? indMov = null, Int16? indSn = null, Int16? indPallet = null, Int16? indProj = null, Int16? indFashion = null, Int16? shelfLife = null, Int16? indUmShelfLife = null, string internalCode = null, Int16? flgMultPack = null, Int16? flgWeightLoss = null, Int16? flgStockout = null, Int16? flgPartCust = null, Int16? flgPartSupp = null, DateTime? dismissDate = null, Guid? guid = null) : base(operationType)
		{
			// Assignments follow the property order one to one. A new member needs a [DataMember]
			// property, a constructor parameter and an assignment here.
			this.CompanyCg18 = companyCg18;
			this.Part = part;
			this.Description = description;
			this.Family = family;
			this.Subfamily = subfamily;
			this.Group = group;
			this.Subgroup = subgroup;
			this.Um1 = um1;
			this.IndUm2 = indUm2;
			this.Um2 = um2;
			this.IndFatConv = indFatConv;
			this.FattConv = fattConv;
			this.IndCalcQty1 = indCalcQty1;
			this.IndCalcQty2 = indCalcQty2;
			this.IndCnfig = indCnfig;
			this.IndLot = indLot;
			this.IndExpdatlot = indExpdatlot;
			this.IndMov = indMov;
			this.IndSn = indSn;
			this.IndPallet = indPallet;
			this.IndProj = indProj;
			this.IndFashion = indFashion;
			this.ShelfLife = shelfLife;
			this.IndUmShelfLife = indUmShelfLife;
			this.InternalCode = internalCode;
			this.FlgMultPack = flgMultPack;
			this.FlgWeightLoss = flgWeightLoss;
			this.FlgStockout = flgStockout;
			this.FlgPartCust = flgPartCust;
			this.FlgPartSupp = flgPartSupp;
			this.DismissDate = dismissDate;
			this.Guid = guid;
		}

		#endregion
	}

	[DataContract(Namespace = "")]
	public class MasterpartCOImportListDTO : BaseImportListDTO<MasterpartCOImportDTO>
	{
		#region Constructors

		public MasterpartCOImportListDTO() { }

		#endregion
	}
}
