namespace SolraDex.Alyante.MG_TabelleModulo
{
   using System.Runtime.Serialization;
   using SolraDex.AlyCE.Shared.Contracts.DomainModel;

   /// <summary>
   /// Classe che contiene i possibili parametri in input  per il metodo
   /// DataFinder.RicercaArticoloSpecifica alternativo al metodo usato di default 
   /// </summary>
   [DataContract]
   public class RicercaArticoloSpecificaParams
   {
      /// <summary>
      /// Costruttore che prevede il tipo e il codice del cliente/fornitore
      /// </summary>
      /// <param name="codiceRicerca">Codice di ricerca su articolo</param>
      public RicercaArticoloSpecificaParams(string codiceRicerca, RicercheAlternativeEnum ricercaAlternativa, int tipoCF, int codiceCliFor)
      {
         // Nothing is validated here, so a null search code is stored as given.
         CodiceRicerca = codiceRicerca;
         RicercaAlternativa = ricercaAlternativa;
         TipoCF = tipoCF;
         CodiceCliFor = codiceCliFor;
      }
      /// <summary>
      /// Costruttore compatibile con le implementazioni passate.
      /// </summary>
      public RicercaArticoloSpecificaParams(string codiceRicerca, decimal codiceDitta, RicercheAlternativeEnum ricercaAlternativa)
         : this(codiceRicerca, ricercaAlternativa, -1, 0) { }

      /// <summary>
      /// Private setters fix every value at construction; only the DataContract serializer can set
      /// them afterwards.
      /// </summary>
      [DataMember]
      public string CodiceRicerca { get; private set; }

      [DataMember]
      public RicercheAlternativeEnum RicercaAlternativa { get; private set; }

      [DataMember]
      public int TipoCF { get; private set; }

      [DataMember]
      public int CodiceCliFor { get; private set; }
   }
}
