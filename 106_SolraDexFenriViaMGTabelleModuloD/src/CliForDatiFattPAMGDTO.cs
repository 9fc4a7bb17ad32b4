/*
 * Holds five values for transfer through a data-contract serializer: each private field backs one
 * public property marked DataMember, and the accessors store and return values unchanged, with no
 * checks or conversion. The empty contract namespace means the serialized elements carry no XML
 * namespace.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    /// <summary>
    /// DTO della tabella CliForDatiFattPAMGDTO
    /// </summary>
    [DataContract(Namespace="")]
    public  class CliForDatiFattPAMGDTO : BaseDTO
    {
		#region Private Fields

		/// <summary>
		/// Only the string field can be null, so any other member that is never set or is missing
		/// from serialized input reads as zero and can't be told apart from an explicit zero.
		/// </summary>
		private int codiceCg16;
		private string emailcortesia;
		private byte flgAsw;
		private byte indTypeb2b;
		private decimal tipocfCg44;
		#endregion

		#region Public Properties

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
        /// Proprietà emailcortesia
        /// </summary>
        [DataMember]
	    public string Emailcortesia
	    {
           get	 { return emailcortesia; }
           set { emailcortesia = value; }
	    }

		/// <summary>
        /// Proprietà flgAsw
        /// </summary>
        [DataMember]
	    public byte FlgAsw
	    {
           get	 { return flgAsw; }
           set { flgAsw = value; }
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
