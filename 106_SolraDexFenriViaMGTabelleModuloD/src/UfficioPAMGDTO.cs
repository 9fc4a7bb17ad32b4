/*
 * Carries thirteen values for one record through a data-contract serializer, each private field
 * backing a public DataMember property that stores and returns it unchanged. Three members,
 * CodiceCg16, IndTypeb2b and TipocfCg44, have the same names and types as in
 * CliForDatiFattPAMGDTO, so their values can be copied across without conversion. The empty
 * contract namespace leaves serialized elements without an XML namespace.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    /// <summary>
    /// DTO della tabella UfficioPAMGDTO
    /// </summary>
    [DataContract(Namespace="")]
    public  class UfficioPAMGDTO : BaseDTO
    {
		#region Private Fields

		/// <summary>
		/// Six of the members are strings, which may be null or empty; no length or format check is
		/// applied.
		/// </summary>
		private string cap;
		private string codDestin;
		private string codice;
		private int codiceCg16;
		private string comune;
		/// <summary>
		/// byte fields accept only 0 to 255; a wider integer must be cast explicitly before
		/// assignment, and in an unchecked context the cast wraps, so (byte)300 gives 44.
		/// </summary>
		private byte flgPreferenziale;
		/// <summary>
		/// Nullable ints: null means no value was given, while 0 is a real value; the two stay
		/// distinct through serialization.
		/// </summary>
		private int? idprovincia;
		private int? idregione;
		private string indIrizzo;
		private byte indTypeb2b;
		/// <summary>
		/// Null until set; when present it is stored as given, without adjusting its DateTimeKind.
		/// </summary>
		private DateTime? lastupdateB2b;
		private string nome;
		/// <summary>
		/// Non-nullable, so it reads as 0 when unset or missing from serialized input.
		/// </summary>
		private decimal tipocfCg44;
		#endregion

		#region Public Properties

		/// <summary>
        /// Proprietà cap
        /// </summary>
        [DataMember]
	    public string Cap
	    {
           get	 { return cap; }
           set { cap = value; }
	    }

		/// <summary>
        /// Proprietà codDestin
        /// </summary>
        [DataMember]
	    public string CodDestin
	    {
           get	 { return codDestin; }
           set { codDestin = value; }
	    }

		/// <summary>
        /// Proprietà codice
        /// </summary>
        [DataMember]
	    public string Codice
	    {
           get	 { return codice; }
           set { codice = value; }
	    }

		/// <summary>
        /// Proprietà codiceCg16
        /// </summary>
        [DataMember]
	    public int CodiceCg16
	    {
           get	 { return codiceCg16; }
           set { codiceCg16 = value; }
	    }

		/// <summary>
        /// Proprietà comune
        /// </summary>
        [DataMember]
	    public string Comune
	    {
           get	 { return comune; }
           set { comune = value; }
	    }

		/// <summary>
        /// Proprietà flgPreferenziale
        /// </summary>
        [DataMember]
	    public byte FlgPreferenziale
	    {
           get	 { return flgPreferenziale; }
           set { flgPreferenziale = value; }
	    }

		/// <summary>
        /// Proprietà idprovincia
        /// </summary>
        [DataMember]
	    public int? Idprovincia
	    {
           get	 { return idprovincia; }
           set { idprovincia = value; }
	    }

		/// <summary>
        /// Proprietà idregione
        /// </summary>
        [DataMember]
	    public int? Idregione
	    {
           get	 { return idregione; }
           set { idregione = value; }
	    }

		/// <summary>
        /// Proprietà indIrizzo
        /// </summary>
        [DataMember]
	    public string IndIrizzo
	    {
           get	 { return indIrizzo; }
           set { indIrizzo = value; }
	    }

		/// <summary>
        /// Proprietà indTypeb2b
        /// </summary>
        [DataMember]
	    public byte IndTypeb2b
	    {
           get	 { return indTypeb2b; }
           set { indTypeb2b = value; }
	    }

		/// <summary>
        /// Proprietà lastupdateB2b
        /// </summary>
        [DataMember]
	    public DateTime? LastupdateB2b
	    {
           get	 { return lastupdateB2b; }
           set { lastupdateB2b = value; }
	    }

		/// <summary>
        /// Proprietà nome
        /// </summary>
        [DataMember]
	    public string Nome
	    {
           get	 { return nome; }
           set { nome = value; }
	    }

		/// <summary>
        /// Proprietà tipocfCg44
        /// </summary>
        [DataMember]
	    public decimal TipocfCg44
	    {
           get	 { return tipocfCg44; }
           set { tipocfCg44 = value; }
	    }
		#endregion
	}
}
