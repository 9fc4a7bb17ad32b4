/*
 * Holds a language code, a description text and three numeric values as a data contract, so each
 * property marked as a data member is written and read by its name when the object is serialized.
 */
using System;
using System.Runtime.Serialization;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using SolraDex.FenriVia.CO_Extendibility.DTO;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.FenriVia.CG_TabelleModulo.DTO;

namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    /// <summary>
    /// The empty namespace makes the serialized elements carry no XML namespace.
    /// </summary>
    [DataContract(Namespace = "")]
    public  class DescrizioneLinguaMGDTO : BaseDTO
    {
        [DataMember]
        public string CodLinguaMg52
        {
            get;
            set;
        }
        
        public DescrizioneLinguaMGDTO()
        {
        }

        [DataMember]
        public string Descrizione
        {
            get;
            set;
        }

        [DataMember]
        public Int32 Iddeslin
        {
            get;
            set;
        }

        [DataMember]
        public Int32 Idprov
        {
            get;
            set;
        }

        /// <summary>
        /// Unlike the two Int32 values above, this one is a Decimal.
        /// </summary>
        [DataMember]
        public Decimal ProvidFw4a
        {
            get;
            set;
        }
    }
}
