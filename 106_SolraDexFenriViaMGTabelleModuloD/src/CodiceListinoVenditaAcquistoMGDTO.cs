/*
 * Carries twenty values for one record through a data-contract serializer; every private field
 * backs a public property marked DataMember, and each accessor stores and returns its value
 * unchanged, so any range or consistency rule has to be kept by the code that fills or reads the
 * object. The empty contract namespace leaves serialized elements without an XML namespace, and
 * the base class is the same one the other DTOs in this namespace derive from.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    /// <summary>
    /// DTO della tabella CodiceListinoVenditaAcquistoMGDTO
    /// </summary>
    [DataContract(Namespace="")]
    public  class CodiceListinoVenditaAcquistoMGDTO : BaseDTO
    {
		#region Private Fields

		/// <summary>
		/// Only reference-typed member: it may be null or empty, and neither case is rejected.
		/// </summary>
		private string desclist;
		private decimal dittaCg18;
		/// <summary>
		/// The flg and ind fields are decimal, not bool or byte, so any value, including fractions
		/// or negatives such as 0.5 or -1, passes through the setters; code reading them can't
		/// assume only 0 and 1 arrive.
		/// </summary>
		private decimal flgCreazveloce;
		private decimal flgIvacompr;
		private decimal flgRichmagimp;
		private decimal flgRichprezzo;
		private decimal flgRichscimp;
		private decimal flgVenacq;
		private decimal indArrprezzo;
		private decimal indModriczero;
		private decimal indPropdatafine;
		private decimal indPropdataini;
		/// <summary>
		/// Non-nullable decimals like this one read as 0 when unset or absent from serialized
		/// input, unlike the nullable fields around them.
		/// </summary>
		private decimal numlist;
		/// <summary>
		/// Nullable, so null marks a missing value distinctly from 0; lifted arithmetic on a null
		/// value gives null rather than throwing, so readers must check for null before relying on
		/// a result.
		/// </summary>
		private decimal? numlistacqric;
		/// <summary>
		/// decimal keeps up to 28-29 significant digits exactly, so a value such as 12.345 is
		/// stored without binary rounding.
		/// </summary>
		private decimal nummagperc;
		private decimal numscperc;
		private decimal? percprov;
		/// <summary>
		/// Both date fields are nullable and independent; nothing here checks any order between
		/// propdataini and propdatafine.
		/// </summary>
		private DateTime? propdatafine;
		private DateTime? propdataini;
		/// <summary>
		/// Nullable like numlistacqric and percprov; a null stays null through serialization
		/// instead of becoming 0.
		/// </summary>
		private decimal? ricdefault;
		#endregion

		#region Public Properties

		/// <summary>
        /// Proprietà desclist
        /// </summary>
        [DataMember]
	    public string Desclist
	    {
           get	 { return desclist; }
           set { desclist = value; }
	    }

		/// <summary>
        /// Proprietà dittaCg18
        /// </summary>
        [DataMember]
	    public decimal DittaCg18
	    {
           get	 { return dittaCg18; }
           set { dittaCg18 = value; }
	    }

		/// <summary>
        /// Proprietà flgCreazveloce
        /// </summary>
        [DataMember]
	    public decimal FlgCreazveloce
	    {
           get	 { return flgCreazveloce; }
           set { flgCreazveloce = value; }
	    }

		/// <summary>
        /// Proprietà flgIvacompr
        /// </summary>
        [DataMember]
	    public decimal FlgIvacompr
	    {
           get	 { return flgIvacompr; }
           set { flgIvacompr = value; }
	    }

		/// <summary>
        /// Proprietà flgRichmagimp
        /// </summary>
        [DataMember]
	    public decimal FlgRichmagimp
	    {
           get	 { return flgRichmagimp; }
           set { flgRichmagimp = value; }
	    }

		/// <summary>
        /// Proprietà flgRichprezzo
        /// </summary>
        [DataMember]
	    public decimal FlgRichprezzo
	    {
           get	 { return flgRichprezzo; }
           set { flgRichprezzo = value; }
	    }

		/// <summary>
        /// Proprietà flgRichscimp
        /// </summary>
        [DataMember]
	    public decimal FlgRichscimp
	    {
           get	 { return flgRichscimp; }
           set { flgRichscimp = value; }
	    }

		/// <summary>
        /// Proprietà flgVenacq
        /// </summary>
        [DataMember]
	    public decimal FlgVenacq
	    {
           get	 { return flgVenacq; }
           set { flgVenacq = value; }
	    }

		/// <summary>
        /// Proprietà indArrprezzo
        /// </summary>
        [DataMember]
	    public decimal IndArrprezzo
	    {
           get	 { return indArrprezzo; }
           set { indArrprezzo = value; }
	    }

		/// <summary>
        /// Proprietà indModriczero
        /// </summary>
        [DataMember]
	    public decimal IndModriczero
	    {
           get	 { return indModriczero; }
           set { indModriczero = value; }
	    }

		/// <summary>
        /// Proprietà indPropdatafine
        /// </summary>
        [DataMember]
	    public decimal IndPropdatafine
	    {
           get	 { return indPropdatafine; }
           set { indPropdatafine = value; }
	    }

		/// <summary>
        /// Proprietà indPropdataini
        /// </summary>
        [DataMember]
	    public decimal IndPropdataini
	    {
           get	 { return indPropdataini; }
           set { indPropdataini = value; }
	    }

		/// <summary>
        /// Proprietà numlist
        /// </summary>
        [DataMember]
	    public decimal Numlist
	    {
           get	 { return numlist; }
           set { numlist = value; }
	    }

		/// <summary>
        /// Proprietà numlistacqric
        /// </summary>
        [DataMember]
	    public decimal? Numlistacqric
	    {
           get	 { return numlistacqric; }
           set { numlistacqric = value; }
	    }

		/// <summary>
        /// Proprietà nummagperc
        /// </summary>
        [DataMember]
	    public decimal Nummagperc
	    {
           get	 { return nummagperc; }
           set { nummagperc = value; }
	    }

		/// <summary>
        /// Proprietà numscperc
        /// </summary>
        [DataMember]
	    public decimal Numscperc
	    {
           get	 { return numscperc; }
           set { numscperc = value; }
	    }

		/// <summary>
        /// Proprietà percprov
        /// </summary>
        [DataMember]
	    public decimal? Percprov
	    {
           get	 { return percprov; }
           set { percprov = value; }
	    }

		/// <summary>
        /// Proprietà propdatafine
        /// </summary>
        [DataMember]
	    public DateTime? Propdatafine
	    {
           get	 { return propdatafine; }
           set { propdatafine = value; }
	    }

		/// <summary>
        /// Proprietà propdataini
        /// </summary>
        [DataMember]
	    public DateTime? Propdataini
	    {
           get	 { return propdataini; }
           set { propdataini = value; }
	    }

		/// <summary>
        /// Proprietà ricdefault
        /// </summary>
        [DataMember]
	    public decimal? Ricdefault
	    {
           get	 { return ricdefault; }
           set { ricdefault = value; }
	    }
		#endregion
	}
}
