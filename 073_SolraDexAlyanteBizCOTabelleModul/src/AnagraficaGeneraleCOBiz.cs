/*
 * Adds and updates general master data records (anagrafica generale) and their addresses. It adds
 * mandatory-field checks, code assignment and automatic historization on top of BaseBiz. Before
 * either write, VerifyGeneralMasterData records an error for each missing country, and the write
 * stops if any check fails. The AutoComplete hooks copy each address's street into the header
 * field that matches the address type. Before an update changes a tracked field, the caller is
 * warned and must confirm; the stored record is then historized through AnagGenStoricoCOBiz.
 * Date-based and latest-version lookups go to AnagGenStoReadOnlyCOBiz, which this class creates
 * through BizFactory.
 */
namespace SolraDex.Alyante.Biz.CO_TabelleModulo
{
	using System;
	using System.Collections.Generic;
	using System.Linq;

	using SolraDex.AlyCE.Biz;
	using SolraDex.AlyCE.Common.Messages;
	using SolraDex.Alyante.CO_TabelleModulo;
    using SolraDex.Alyante.CO_TabelleModulo.Messages;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Dal;

	
	 /// <summary>
	 /// Contains biz operations for managing <see cref="AnagraficaGeneraleCO"/> entities.
	 /// </summary>
	 public class AnagraficaGeneraleCOBiz : BaseBiz<AnagraficaGeneraleCO, AnagraficaGeneraleCO.AnagraficaGeneraleCOKey, AnagraficaGeneraleCOSet>, IAnagraficaGeneraleCOBiz, ITypedBiz<AnagraficaGeneraleCO, AnagraficaGeneraleCO.AnagraficaGeneraleCOKey, AnagraficaGeneraleCOSet>, IBiz, IWithTransactionManagement, IBizReaderWithCache
	 {
        private AnagraficaGeneraleCOBizDal CurrentTypedDal
        {
            // The cast goes through object, so a DAL of another type throws InvalidCastException
            // at run time.
            get { return (AnagraficaGeneraleCOBizDal)(object)CurrentDal; }
        }

       /// <summary>
        /// Gets a valdi code from the one specified
        /// </summary>
        /// <param name="cg16Codice"></param>
        /// <returns></returns>
        public int GetValidCode(int cg16Codice)
        {
                // Whatever code the DAL returns is the one AddImplementation uses for the new
                // record.
                return CurrentTypedDal.GetValidCode(cg16Codice);
        }
        protected override AnagraficaGeneraleCO AddImplementation(AnagraficaGeneraleCO item, bool reload)
        {
            // If validation fails, the item comes back unsaved and the reasons sit as errors in
            // the session message bag.
            if (!VerifyGeneralMasterData(item)) { return item; }
            // A new header may carry only new addresses. Any address in another state, for example
            // Modified, throws InvalidOperationException and nothing is written.
            if (item.State == State.Added)
            {
                IndirizzoCOSet indirizzi = item.Indirizzi ?? new IndirizzoCOSet();
                foreach (var indirizzo in indirizzi)
                {

                    if (indirizzo.State == State.Added)
                    {
                        continue; // this is the expected state, so nothing to do here.
                    }

                    string message = string.Format("expected state 'Added' for Indirizzo '{0}' but was '{1}'", indirizzo.CurrentKey, indirizzo.State);

                    throw new System.InvalidOperationException(message);
                }

            }
            // If the DAL replaces the requested code, for example 100 becomes 125, the header
            // takes 125. Every address then gets CodiceCg16 set to 125, so the addresses still
            // point to their header.
            int codice = GetValidCode(item.Codice);
            if (codice != item.Codice)
            {
                item.Codice = codice;
                foreach (IndirizzoCO ind in item.Indirizzi)
                    ind.SetPropertyValue("CodiceCg16", codice);
            }
            return base.AddImplementation(item, reload);
        }

        protected override AnagraficaGeneraleCO UpdateImplementation(AnagraficaGeneraleCO item, bool reload)
        {
            // Validation runs before the historization check, so a record that fails it is neither
            // historized nor saved.
            if (!VerifyGeneralMasterData(item)) { return item; }

            var watch = FrameworkServices.Logger;
            // Se ci sono modifiche relative alle informazioni da storicizzare
            // inserisci la storicizzazione dell'anagrafica e degli indirizzi.
           if (DaStoricizzare(item))
            {
                ISession sessione = FrameworkServices.Session;
            
                bool ci_sei_anche = sessione.MessageBag.IsWarningToBypass((long)CO_TabelleModulo_MessageCodes.WarnConfermaStoricizza);
                if (!ci_sei_anche)
                {
                    watch.Warn("Richiesta storicizzazione anagrafica {0} ", item.Codice);
                    Warning warning = new Warning((long) CO_TabelleModulo_MessageCodes.WarnConfermaStoricizza,
                                                  Convert.ToString(item.Codice));
                    sessione.MessageBag.AddMessage(warning);
                    // Returning here leaves the database unchanged until the warning is confirmed.
                    return item;
                }
                else
                {
                    IBizFactory factory = new BizFactory();
                    IAnagGenStoricoCOBiz storicoAnagBiz = factory.CreateBiz<IAnagGenStoricoCOBiz>();

                    // This call runs before base.UpdateImplementation, so the DAL snapshots the
                    // record under this code while the stored data still holds the old values.
                    bool success = storicoAnagBiz.StoricizzzaXML(item.Codice);

                    // A failed historization only adds an error to the message bag. The update
                    // below still runs.
                    if (!success)
                    {
                        watch.Error("Errore storicizzazione anagrafica {0}",item.Codice);
                        Error error = new Error((long)CO_TabelleModulo_MessageCodes.ErrStoricizFallita, Convert.ToString(item.Codice));
                        sessione.MessageBag.AddMessage(error);
                    }
                    else
                        watch.Info("Storicizzata automaticamente anagrafica {0} ", item.Codice);

                }
            }

            return base.UpdateImplementation(item, reload);
        }

       

        /// <summary>
        /// Ragiona sullo stato dell'anagrafica e degli indirizzi per stabilire se devono essere storicizzate
        /// </summary>
        /// <param name="item"></param>
        /// <returns></returns>
        private bool DaStoricizzare(AnagraficaGeneraleCO item)
        {
            // The tracked field names come from ConfigStoricoAnagProvider. A null list skips that
            // group of checks, and the first changed field ends the search with true.
            if (item == null) {throw new ArgumentNullException("item");}
            IEnumerable<string> anagrafica = SolraDex.Alyante.Biz.CO_TabelleModulo.Utilities.ConfigStoricoAnagProvider.Instance.GetAnagCheckPropertyNames();
            IEnumerable<string> indirizzi = SolraDex.Alyante.Biz.CO_TabelleModulo.Utilities.ConfigStoricoAnagProvider.Instance.GetIndirizzoCheckPropertyNames();

            // 1. Modifiche su proprietà legate all'anagrafica (test a livello di campo)
            if (anagrafica != null)
            {
                foreach (string campo in anagrafica)
                    if (item.HasValueChanged(campo)) { return true; }
            }

            // 2. Modifiche su proprietà legate all'indirizzo (test a livello di campo)
            if (indirizzi != null)
            {
                // Every address is checked against the same field list. Changes to addresses in a
                // state other than modified are found only through HasValueChanged on each
                // address.
                for (int i = 0; i < item.Indirizzi.Count; i++)
                {
                    foreach (string campo in indirizzi)
                        if (item.Indirizzi[i].HasValueChanged(campo)) { return true; }
                }
            }

            return false;

        }

      /// <summary>
      /// Unlike DaStoricizzare, this reads the stored copy by code and compares the values field by
      /// field with object.Equals. Old and new addresses are paired by position in their lists, so
      /// both lists must line up index by index.
      /// </summary>
      private bool DaStoricizzareX(AnagraficaGeneraleCO item)
      {
         if (item == null) { throw new ArgumentNullException("item"); }
         IEnumerable<string> anagrafica = SolraDex.Alyante.Biz.CO_TabelleModulo.Utilities.ConfigStoricoAnagProvider.Instance.GetAnagCheckPropertyNames();
         IEnumerable<string> indirizzi = SolraDex.Alyante.Biz.CO_TabelleModulo.Utilities.ConfigStoricoAnagProvider.Instance.GetIndirizzoCheckPropertyNames();
         AnagraficaGeneraleCO.AnagraficaGeneraleCOKey  key = new AnagraficaGeneraleCO.AnagraficaGeneraleCOKey(){Codice = item.Codice};
         AnagraficaGeneraleCO old = this.Read( key);//mi ricopio la versione presente su db.

         // 1. Modifiche su proprietà legate all'anagrafica (test a livello di campo)
         if (anagrafica != null)
         {
            foreach (string campo in anagrafica)
               if (!object.Equals(old.GetPropertyValue(campo), item.GetPropertyValue(campo))) { return true; }
         }

         // 2. Modifiche su proprietà legate all'indirizzo (test a livello di campo)
         if (indirizzi != null)
         {
            for (int i = 0; i < item.Indirizzi.Count; i++)
            {
               foreach (string campo in indirizzi)
                  if (!object.Equals(old.Indirizzi[i].GetPropertyValue(campo), item.Indirizzi[i].GetPropertyValue(campo))) { return true; }
            }
         }
       
       return false;
      }

        /// <summary>
        /// Individua l'anagrafica valida (v1 o v2) rispetto ad una certa data temporale.
        /// </summary>
      public AnagraficaGeneraleCO FindAnagByCodeAndDate(int cg16Codice, DateTime dateToLookfor)
      {
          // Looks up through the read-only versioned view, then wraps the view row as an
          // AnagraficaGeneraleCO. If no version is valid at the date, the result is null.
          IAnagGenStoReadOnlyCOBiz theBiz = CreateAnagGenStoReadOnlyBiz();
          VAnagraficaGeneraleCO vana = theBiz.FindAnagByCodeAndDate(cg16Codice, dateToLookfor);
          if (vana == null)
              return null;
          return new AnagraficaGeneraleCO(vana);
      }

      /// <summary>
      /// Restituisce l'ultima versione dell'anagrafica.
      /// </summary>
      public AnagraficaGeneraleCO FindCurrentAnagVersionByCode(int cg16Codice)
      {
          IAnagGenStoReadOnlyCOBiz theBiz = CreateAnagGenStoReadOnlyBiz();
          VAnagraficaGeneraleCO vana = theBiz.FindCurrentAnagVersionByCode(cg16Codice);
          if (vana == null)
              return null;

          return new AnagraficaGeneraleCO(vana);
      }

      /// <summary>
      /// A new factory and biz are created on each call; neither is cached between lookups.
      /// </summary>
      private static IAnagGenStoReadOnlyCOBiz CreateAnagGenStoReadOnlyBiz()
      {
          IBizFactory factory = new BizFactory();
          return factory.CreateBiz<IAnagGenStoReadOnlyCOBiz>();
      }

      protected override void AutoCompleteForAdd(AnagraficaGeneraleCO item)
      {
          if (item == null) { throw new ArgumentNullException("item"); }
          base.AutoCompleteForAdd(item);
          // The header address fields are synced after the base completion, so the values copied
          // from the addresses are the ones saved.
          SincronizzaIndirizziTestata(item);
      }

      protected override void AutoCompleteForUpdate(AnagraficaGeneraleCO item)
      {
          if (item == null) { throw new ArgumentNullException("item"); }

          base.AutoCompleteForUpdate(item);
          SincronizzaIndirizziTestata(item);
      }

      /// <summary>
      /// For each address type, a header field takes the street of the last matching address in
      /// list order. A type that no address carries leaves its header field as it was. An address
      /// with no type is logged and skipped.
      /// </summary>
      private void SincronizzaIndirizziTestata(AnagraficaGeneraleCO item)
      {
          if (item == null) { throw new ArgumentNullException("item"); }

          foreach (IndirizzoCO indirizzo in item.Indirizzi)
          {
              TipologiaIndirizzoCOSet tipl = indirizzo.TipologieIndirizzi;
              if (tipl == null || !tipl.Any())
              {
                  if (BaseBiz<AnagraficaGeneraleCO, AnagraficaGeneraleCO.AnagraficaGeneraleCOKey, AnagraficaGeneraleCOSet>.Logger.IsWarnEnabled())
                      BaseBiz<AnagraficaGeneraleCO, AnagraficaGeneraleCO.AnagraficaGeneraleCOKey, AnagraficaGeneraleCOSet>.Logger.Warn("Indirizzo '{0}' does not have 'tipologia'", indirizzo);

                  continue;
              }

              foreach (TipologiaIndirizzoCO tipologia in tipl)
              {
                  switch (tipologia.Tipo)
                  {
                      case (int) Cg_tipOgg_Indir.Indirizzo:
                          item.IndirizzoCO = indirizzo.Via;
                          break;
                      case (int) Cg_tipOgg_Indir.IndirFiscale:
                          item.IndFiscale = indirizzo.Via;
                          break;
                           case (int) Cg_tipOgg_Indir.IndirCor:
                          item.IndirCor = indirizzo.Via;
                          break;
                  }
              }
          }
      }


      /// <summary>
      /// Every check runs even after one fails, so a single call reports all missing countries at
      /// once.
      /// </summary>
      bool VerifyGeneralMasterData(AnagraficaGeneraleCO item)
      {

          if (item == null) throw new ArgumentNullException("item");
          bool result = true;
          string nomeProp = "";
          MessageCodes messCodeMandatory = (MessageCodes)90927L; //campo obbligatorio
          var watch = FrameworkServices.Logger;
          ISession sessione = FrameworkServices.Session;


          // A missing country object and a country code of 0 are both treated as not filled in.
          if (item.StatoEsteroCO == null || item.StatoEsteroCO.Codice == 0) {
             nomeProp = "AnagraficaGeneraleCO_StatoEsteroCO";
             watch.Error("Mandatory field: {0}", nomeProp);
             Error e = new Error((long)messCodeMandatory, nomeProp);
             sessione.MessageBag.AddMessage(e);
             result = false; 
          }
         
            foreach ( IndirizzoCO indirizzo in item.Indirizzi) {
                // The value is read by property name and unboxed as decimal. A boxed value of
                // another numeric type would throw InvalidCastException.
                if (indirizzo.GetPropertyValue("StatoCg07") == null || (decimal)indirizzo.GetPropertyValue("StatoCg07") == 0  ) {
                   nomeProp = "IndirizzoCO_StatoCg07";
                   watch.Error("Mandatory field: {0}", nomeProp);
                   Error e = new Error((long)messCodeMandatory, nomeProp);
                   sessione.MessageBag.AddMessage(e);
                   result = false; 
                }
            }

          return result;

      }

      [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
      public AnagraficaGeneraleCOBiz()
      {
      }

      protected override string MetaDataBizName
      {
          get { return Informations.BizName; }
      }

      public static class Informations
      {
          public const string BizName = "AnagraficaGeneraleCOBiz";
      }
      
	 }//end class
}
