/*
 * Holds the parameters of an article-description request as a WCF data contract. The constructor
 * requires an article code and sets defaults, and callers fill the remaining serialized
 * properties. Stato and the two option descriptions can only be assigned from inside this
 * assembly.
 */
namespace SolraDex.Alyante.MG_TabelleModulo
{
   using System;
   using System.Runtime.Serialization;

   #region DesArtParams
   [DataContract]
   public class DesArtParams
   {
      private bool _flagMemorizzazioneSuDataBase;

      #region Nuovi metodi (per Next)

      public DesArtParams(string codiceArticolo)
      {
         // Null, empty or whitespace-only codes such as "  " all throw ArgumentNullException, even
         // when the value itself is not null.
         if (string.IsNullOrWhiteSpace(codiceArticolo))
            throw new ArgumentNullException("codiceArticolo");

         CodiceArticolo = codiceArticolo;
         CodiceLingua = string.Empty;
         // -1 is the starting value for TipoCliFor, while CodiceCliFor keeps the int default 0.
         TipoCliFor = -1;
      }


      [DataMember]
      public string CodiceArticolo { get; set; }

      [DataMember]
      public string CodiceOpzione { get; set; }

      [DataMember]
      public string CodiceLingua { get; set; }

      [DataMember]
      public int TipoCliFor { get; set; }

      [DataMember]
      public int CodiceCliFor { get; set; }

      [DataMember]
      public string DescrizioneArticoloBase { get; set; }

      [DataMember]
      public string DescrizioneAggiuntivaArticoloBase { get; set; }
      
      [DataMember]
      public PrelevamentoDescrizioneArticoloBase Prelevamento { get; set; }
      
      [Obsolete("Da capire come gestire in NEXT (al momento ritorna sempre FALSE).")]
      [DataMember]
      public bool FlagMemorizzazioneSuDataBase { get { return _flagMemorizzazioneSuDataBase; } set { _flagMemorizzazioneSuDataBase = false; } }
      
      [DataMember]
      public bool SovrascriviSePresente { get; set; }
      
      /// <summary>
      /// The internal setter lets code outside this assembly read this value but not assign it.
      /// </summary>
      [DataMember]
      public int Stato { get; internal set; }
      
      [DataMember]
      public string DescrizioneArticoloOpzione { get; internal set; }

      [DataMember]
      public string DescrizioneAggiuntivaArticoloOpzione { get; internal set; }

      #endregion
    }
    #endregion
}
