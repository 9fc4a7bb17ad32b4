/*
 * Carries one record of text, decimal, date and flag fields together with two nested contracts,
 * ArticoloMGDTO and ClienteFornitoreMGDTO, so the serializer writes the linked objects inside this
 * one. The members set no explicit Order, so DataContractSerializer emits them after the
 * base-class members, in alphabetical order.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    using System;
    using System.Runtime.Serialization;

    using SolraDex.AlyCE.Services.Common.DTO;  
    
    [DataContract(Namespace = "")]
	public class ClienteFornitoreArticoloMGDTO : BaseDTO
	{


		#region Properties

		
														
		[DataMember]
		public string Artclifor { get; set; }
	
														
		[DataMember]
		public decimal CliforCg44 { get; set; }
	
														
		[DataMember]
		public Nullable<decimal> CodAffidabil { get; set; }
	
														
		[DataMember]
		public string CodArtMg66 { get; set; }
	
														
		[DataMember]
		public Nullable<decimal> CodFlessibil { get; set; }
	
														
		[DataMember]
		public decimal Colliulacqven { get; set; }
	
														
		[DataMember]
		public string ConfriferMg96 { get; set; }
	
														
		[DataMember]
		public string Descartcf { get; set; }
	
														
		[DataMember]
		public string Descartestcf { get; set; }
	
														
		[DataMember]
		public decimal DittaCg18 { get; set; }
	
														
		/// <summary>
		/// Non-nullable dates are always written; if they were never set they carry
		/// DateTime.MinValue rather than null.
		/// </summary>
		[DataMember]
		public DateTime Dtcreaz { get; set; }
	
														
		/// <summary>
		/// Nullable dates, like this one, may be null where the non-nullable ones cannot.
		/// </summary>
		[DataMember]
		public Nullable<DateTime> Dtdismissione { get; set; }
	
														
		[DataMember]
		public Nullable<DateTime> Dtultacqven { get; set; }
	
														
		[DataMember]
		public DateTime Dtultagg { get; set; }
	
														
		[DataMember]
		public Nullable<decimal> Fattconv { get; set; }
	
														
		/// <summary>
		/// Flags and indicators from here on are typed decimal, not bool, so any numeric value
		/// passes; the type itself enforces no 0/1 range.
		/// </summary>
		[DataMember]
		public decimal FlgDescpers { get; set; }
	
														
		[DataMember]
		public decimal FlgForpref { get; set; }
	
														
		[DataMember]
		public decimal FlgLottifix { get; set; }
	
														
		[DataMember]
		public decimal Ggcons { get; set; }
	
														
		[DataMember]
		public Nullable<decimal> IdmediaCg99 { get; set; }
	
														
		[DataMember]
		public decimal Impspese { get; set; }
	
														
		[DataMember]
		public decimal IndArtstam { get; set; }
	
														
		[DataMember]
		public decimal IndCalcprecf { get; set; }
	
														
		[DataMember]
		public decimal IndCalcqtacf { get; set; }
	
														
		[DataMember]
		public decimal IndDisprod { get; set; }
	
														
		[DataMember]
		public decimal IndGiorni { get; set; }
	
														
		/// <summary>
		/// These three decimals are independent setters; this type places no check between them.
		/// </summary>
		[DataMember]
		public decimal Lottomax { get; set; }
	
														
		[DataMember]
		public decimal Lottomin { get; set; }
	
														
		[DataMember]
		public decimal Lottomult { get; set; }
	
														
		[DataMember]
		public string Noteartcf { get; set; }
	
														
		[DataMember]
		public string OpzioneMg5e { get; set; }
	
														
		[DataMember]
		public Nullable<decimal> Percripart { get; set; }
	
														
		[DataMember]
		public Nullable<decimal> Percscarti { get; set; }
	
														
		[DataMember]
		public Nullable<decimal> Priorita { get; set; }
	
														
		[DataMember]
		public decimal Qta1ulacqven { get; set; }
	
														
		[DataMember]
		public decimal Qta2ulacqven { get; set; }
	
														
		[DataMember]
		public decimal TipocfCg44 { get; set; }
	
														
		[DataMember]
		public string Umcf { get; set; }


																				
		/// <summary>
		/// Nested contract reference; it stays null unless assigned, and once assigned the
		/// serializer emits that whole object as a child element.
		/// </summary>
		[DataMember]
		public SolraDex.FenriVia.MG_TabelleModulo.DTO.ArticoloMGDTO ArticoloMG { get; set; }
	
																				
		/// <summary>
		/// If the same instance is referenced twice in one graph, the default
		/// DataContractSerializer writes it twice rather than sharing it.
		/// </summary>
		[DataMember]
		public SolraDex.FenriVia.MG_TabelleModulo.DTO.ClienteFornitoreMGDTO ClienteFornitoreMG { get; set; }

		#endregion
	}
}
