/*
 * Reads and writes history (storico) records for the general master data. Reads are done by the
 * DAL, and results are wrapped as AnagraficaGeneraleCO. To historize, the caller either asks the
 * DAL to snapshot a stored record by its code, or builds a new history row here from an in-memory
 * AnagraficaGeneraleCO. In that second path, AnagGenToString serializes the header and its
 * addresses to XML, and Publish then saves the row. AnagraficaGeneraleCOBiz calls StoricizzzaXML
 * before it updates a record whose tracked fields have changed.
 */
namespace SolraDex.Alyante.Biz.CO_TabelleModulo
{
	using System;

	using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Common.Messages;
	using SolraDex.Alyante.CO_TabelleModulo;
	using SolraDex.Alyante.CO_TabelleModulo.Messages;
	using SolraDex.AlyCE.Dal;
    using SolraDex.Alyante.CO_TabelleModulo.DomainModel.AnagStoUtils;
    using System.Xml.Serialization;
    using System.Xml.Linq;
    using System.IO;
    using System.Text;
	using System.Xml;

	 /// <summary>
	 /// Contains biz operations for managing <see cref="AnagGenStoricoCO"/> entities.
	 /// </summary>
	 public class AnagGenStoricoCOBiz : BaseBiz<AnagGenStoricoCO, AnagGenStoricoCO.AnagGenStoricoCOKey, AnagGenStoricoCOSet>, IAnagGenStoricoCOBiz, ITypedBiz<AnagGenStoricoCO, AnagGenStoricoCO.AnagGenStoricoCOKey, AnagGenStoricoCOSet>, IBiz, IWithTransactionManagement, IBizReaderWithCache
	 {
       private AnagGenStoricoCOBizDal CurrentTypedDal
       {
           get { return (AnagGenStoricoCOBizDal)(object)CurrentDal; }
       }
      
       /// <summary>
       ///  Restituisce l'anagrafica giusta rispetto alla data temporale
       /// </summary>
       /// <param name="cg16Codice"></param>
       /// <param name="dateToLookfor"></param>
       /// <returns></returns>
       public  AnagraficaGeneraleCO FindAnagByCodeAndDate(int cg16Codice, DateTime dateToLookfor)
       {
           AnagraficaGeneraleCO ris = null;
           // A null result from the DAL passes through as null. Otherwise the DAL entity is
           // wrapped in a new AnagraficaGeneraleCO.
           var tto = CurrentTypedDal.FindAnagByCodeAndDate(cg16Codice, dateToLookfor);
           if (tto != null)
           {
               ris = new AnagraficaGeneraleCO(tto);
           }
           return ris;
       }

       /// <summary>
       ///  Restituisce l'ultima versione dell'anagrafica
       /// </summary>
       /// <param name="cg16Codice"></param>
       /// <returns></returns>
       public  AnagraficaGeneraleCO FindCurrentAnagVersionByCode(int cg16Codice)
       {
           AnagraficaGeneraleCO ris = null;
           var tto = CurrentTypedDal.FindCurrentAnagVersionByCode(cg16Codice);
           if (tto != null)
           {
               ris = new AnagraficaGeneraleCO(tto);
           }
           return ris;
       }


       /// <summary>
       /// Invoca il metodo della dal che occupa di storicizzare tramite xml
       /// </summary>
       /// <param name="anagSto"></param>
       /// <returns></returns>
       public  bool StoricizzaXML(AnagGenStoricoCO anagSto)
       {
           // Only the code is used, so the rest of anagSto is ignored; a null anagSto throws
           // NullReferenceException here.
           return CurrentTypedDal.StoricizzaAnag(anagSto.CG1LCodice);
       }

       /// <summary>
       /// Same DAL call as StoricizzaXML, but it takes the code directly.
       /// AnagraficaGeneraleCOBiz.UpdateImplementation uses this overload.
       /// </summary>
       public bool StoricizzzaXML(int cg16Codic)
       {
           return CurrentTypedDal.StoricizzaAnag(cg16Codic);
       }

    
       /// <summary>
       /// Builds a history row from anagGen as it is in memory, not from the stored copy, and
       /// returns the flag from Publish.
       /// </summary>
       public bool StoricizzaXMLFromAnagGen(string note, AnagraficaGeneraleCO anagGen)
       {
           bool ret = false;

           var tto = new AnagGenStoricoCO();

           tto.CG1LCodice = anagGen.Codice;
           tto.CG1LNOTE = note;
           // The creation time and the end-of-validity time are both set to the current local
           // time, so the snapshot is marked as ending when it is written.
           tto.CG1LDATACRE = DateTime.Now;
           tto.CG1LDATAFINEVAL = DateTime.Now;
           // Zero is always written for this flag on this path.
           tto.CG1LFLGFROMTP = 0;

           // The address list goes into the XML only; the row itself stores just the code and the
           // note.
           var xmlData = AnagGenToString( anagGen);
           tto.CG1LXMLDATA =  xmlData;

           ret = Publish(tto);
           return ret;
           
       }

    
       /// <summary>
       /// Maps the header and each address onto the serializable Anagrafica shape. Numeric codes
       /// and ids become strings, and each address repeats the header code. Two addresses give an
       /// Indirizzi array of length 2 in list order. A null Indirizzi list throws.
       /// </summary>
       private static string AnagGenToString( AnagraficaGeneraleCO anagGen)
       {
           string ret = null;

           var anagrafica = new Anagrafica();
           anagrafica.CG16_CODICE =  anagGen.Codice.ToString();
           anagrafica.CG16_INDIRIZZO =  anagGen.IndirizzoCO;
           anagrafica.CG16_RAGSOANAG =  anagGen.RagSoAnag;
           anagrafica.Indirizzi =  new AnagraficaIndirizziIndirizzo[anagGen.Indirizzi.Count];
           for (int il = 0; il < anagGen.Indirizzi.Count; il++)
           {
               IndirizzoCO ind = anagGen.Indirizzi[il];
               var indirizzoana = new AnagraficaIndirizziIndirizzo();
               indirizzoana.CG1J_CODICE_CG16 =  anagGen.Codice.ToString();
               indirizzoana.CG1J_VIA = ind.Via;
               indirizzoana.CG1J_CITTA = ind.Citta;
               indirizzoana.CG1J_ID = ind.Id.ToString();
               
               anagrafica.Indirizzi[il] = indirizzoana;
           }

           XmlSerializer ser = new XmlSerializer(typeof(Anagrafica));
           var memoryStream = new MemoryStream();
           var writer = new XmlTextWriter(memoryStream, Encoding.UTF8);
           // Declaring only the xsi prefix keeps the serializer from adding its default namespace
           // declarations.
           XmlSerializerNamespaces ns = new XmlSerializerNamespaces();
           ns.Add("xsi", "http://www.w3.org/2001/XMLSchema-instance");
           ser.Serialize(writer, anagrafica, ns);
           memoryStream.Flush();
           // The stream must be rewound after serialization, or XDocument.Load would start at the
           // end and find no content.
           memoryStream.Position = 0;
           XDocument doc = XDocument.Load(memoryStream);
           // Reloading through XDocument makes ToString return indented XML without the XML
           // declaration.
           ret = doc.ToString();
        
           return ret;

       }

       [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
       public AnagGenStoricoCOBiz()
       {
       }

       protected override string MetaDataBizName
       {
           get { return Informations.BizName; }
       }

       public static class Informations
       {
           public const string BizName = "AnagGenStoricoCOBiz";
       }

     }
}
