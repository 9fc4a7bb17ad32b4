/*
 * Business objects for four entity types, each built on the generic BaseBiz with its entity, key
 * and set types, and each reporting a fixed biz name through MetaDataBizName. The
 * group-association, group and user objects switch off the external-transaction check in their
 * constructors; the message object does not. The message object's SendMessage builds a message
 * with one recipient row per user and publishes it. For a first message it publishes a second time
 * to store the message's own id as its master. The user object adds lookups by username and by
 * user and group code, each returning at most one user.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Transactions;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services;
using SolraDex.Alyante.FW_TabelleModulo;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo
{
    public class AssociazioneGruppoUtenteFWBiz
        : BaseBiz<AssociazioneGruppoUtenteFW, AssociazioneGruppoUtenteFW.AssociazioneGruppoUtenteFWKey, AssociazioneGruppoUtenteFWSet>, IAssociazioneGruppoUtenteFWBiz
    {
        /// <summary>
        /// Runs from the constructor, so the external-transaction check is already off before any
        /// inherited operation runs on this instance.
        /// </summary>
        private void PartialConstructor()
        {
            ((IWithTransactionManagement)this).CheckExternalTransaction = false;
        }
        
        /// <summary>
        /// Obsolete with error set to true, so the compiler rejects any direct call to this
        /// constructor in source code.
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public AssociazioneGruppoUtenteFWBiz()
        {
            this.PartialConstructor();
        }

        /// <summary>
        /// The value comes from the nested Informations constant, so the same name serves the base
        /// class and any code that needs it as a compile-time constant.
        /// </summary>
        protected override string MetaDataBizName
        {
            get
            {
                return Informations.BizName;
            }
        }

        public static class Informations
        {
            public const string BizName = "AssociazioneGruppoUtenteFWBiz";
        }
    }
    
    public class GruppoFWBiz
        : BaseBiz<GruppoFW, GruppoFW.GruppoFWKey, GruppoFWSet>, IGruppoFWBiz
    {
        private void PartialConstructor()
        {
            ((IWithTransactionManagement)this).CheckExternalTransaction = false;
        }
        
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public GruppoFWBiz()
        {
            this.PartialConstructor();
        }

        protected override string MetaDataBizName
        {
            get
            {
                return Informations.BizName;
            }
        }

        public static class Informations
        {
            public const string BizName = "GruppoFWBiz";
        }
    }
    
    public class MessaggioFWBiz
        : BaseBiz<MessaggioFW, MessaggioFW.MessaggioFWKey, MessaggioFWSet>, IMessaggioFWBiz
    {
        /// <summary>
        /// Invia un nuovo messaggio
        /// </summary>
        public MessaggioFW SendMessage(MessageParam @params, out string error)
        {
            // A null params object throws, but an empty recipient set is reported through error
            // with a null result instead of an exception.
            if (@params == null)
            {
                throw new ArgumentNullException("params");
            }
            // error is an out parameter and must be assigned on every path; it stays null on
            // success unless a later step overwrites it.
            error = null;
            HashSet<UtenteFW> recipients = @params.Recipients;
            if (!recipients.Any())
            {
                // Nessun destinatario: impossibile salvare
                error = "Nessun destinatario per il messaggio";
                return null;
            }

            // Creo nuovo messaggio
            MessaggioFW item = this.CreateEntity();

            // Popolo campi
            item.IndTipo = Convert.ToByte(@params.MessageType);
            item.Oggetto = @params.Subject;
            item.Messaggio = @params.Body;
            item.Data = DateTime.Now; // Devo usare DateTime.Now aggiornato a ogni invio dei messaggi.
            // The sender is optional. When present, only its Id is copied into a fresh key, so the
            // message links to the user by key rather than holding the passed entity.
            UtenteFW t = @params.Sender;
            if (t != null)
            {
                var uid = new UtenteFW.UtenteFWKey
                {
                    Id = t.Id
                };

                item.SetExternal_Utente_FromKey(uid);
            }
            // Boolean flags are stored as bytes, with true as 1 and false as 0; IndRicevuta below
            // follows the same convention.
            item.FlgImportante = @params.IsPrior ? (byte) 1 : (byte) 0;

            // Only personal messages carry an expiry date; for every other type Datascad keeps
            // whatever CreateEntity gave it.
            switch (@params.MessageType)
            {
                case MessageType.Personal:
                    item.Datascad = @params.ExpiryDate;
                    break;
            }

            var masterMessage = @params.MasterMessage;
            // A message with no master is treated as the original. Copies get their master's id
            // here, while originals receive their own id as master after the first publish.
            bool firstMessage = masterMessage == null;
            if (!firstMessage)
            {
                // Imposto id master (solo per le copie)
                item.IdmasterFw8b = masterMessage.Id;
            }

            var previousSender = @params.PreviousSender;
            if (previousSender != null)
            {
                // Imposto id utente che ha inviato messaggio precedente (solo per le risposte
                // o i messaggi inoltrati)
                item.PrevidFw8c = previousSender.Id;
            }

            // Crea nuova riga per ogni utente destinatario
            foreach (UtenteFW destUser in @params.Recipients)
            {
                // Each recipient gets its own child row, created from the message's
                // DestinatariMessaggio collection and added back to it; three recipients give
                // three rows. Invoice sets IndRicevuta identically on every row.
                var newDest = item.DestinatariMessaggio.CreateNewEntity();
                newDest.IndRicevuta = @params.Invoice
                    ? (byte)1
                    : (byte)0;

                var uuid = new UtenteFW.UtenteFWKey
                {
                    Id = destUser.Id
                };
                newDest.SetExternal_Utente_FromKey(uuid);

                item.DestinatariMessaggio.Add(newDest);
            }

            // Pubblico
            bool valid = this.PublishAndReload(ref item);
            // PublishAndReload takes item by ref, so the variable may now refer to the reloaded
            // entity; the Id used below is read from it only after this first save.
            if (!valid)
            {
                error = "Si è verificato un errore nel salvataggio";
                return null;
            }

            // An original needs two saves because its Id is known only after the first publish.
            // For example, if it is saved with Id 42, the second publish stores IdmasterFw8b = 42.
            // If this second save fails, the first one has already been published, and the error
            // names that id.
            if (firstMessage)
            {
                // Devo salvare master con il suo id
                item.IdmasterFw8b = item.Id;
                valid = this.PublishAndReload(ref item);
                if (!valid)
                {
                    error = string.Format("Si è verificato un errore nel salvataggio dell'ID master per il messaggio con ID '{0}'", item.Id);
                    return null;
                }
            }

            return item;
        }
        
        /// <summary>
        /// This constructor calls no PartialConstructor, so the external-transaction check keeps
        /// whatever value the base class sets.
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public MessaggioFWBiz()
        {
        }

        protected override string MetaDataBizName
        {
            get
            {
                return Informations.BizName;
            }
        }

        public static class Informations
        {
            public const string BizName = "MessaggioFWBiz";
        }
    }
    
    public class UtenteFWBiz
        : BaseBiz<UtenteFW, UtenteFW.UtenteFWKey, UtenteFWSet>, IUtenteFWBiz
    {
        private void PartialConstructor()
        {
            ((IWithTransactionManagement)this).CheckExternalTransaction = false;
        }

        /// <summary>
        /// Reports problems through the session message bag instead of throwing. A negative id adds
        /// error 25207, and an id of zero adds warning 25207 only when the session treats warnings
        /// as errors. The id is returned unchanged in every case, so callers must inspect the
        /// message bag to learn of a problem.
        /// </summary>
        public int ElaboraUtente(ElaboraUtenteRequest req)
        {
            var session = FrameworkServices.Session;
            var mb = session.MessageBag;

            if (req.id < 0)
            {
                mb.AddMessage(new SolraDex.AlyCE.Common.Messages.Error(25207));
            }
            if (req.id == 0 && session.TreatAllWarningsAsError)
            {
                mb.AddMessage(new SolraDex.AlyCE.Common.Messages.Warning(25207));
            }

            return req.id;
        }
        public int ElaboraUtente2(ElaboraUtenteRequest req)
        {
            return req.id;
        }

        /// <summary>
        /// The search filters the set on Username equality. SingleOrDefault returns null when
        /// nothing matches and throws InvalidOperationException when more than one user matches.
        /// </summary>
        public UtenteFW ReadByUsername(string username)
        {
            if (string.IsNullOrEmpty(username))
            {
                throw new ArgumentNullException("username");
            }

            var searchInfo = new SimpleSearchRequestInfo("UtenteFWSet");
            searchInfo.AddSearch("Username", SearchComparer.Equal, username);
            return this.Search(searchInfo).Cast<UtenteFW>().SingleOrDefault();
        }

        /// <summary>
        /// Both codes are required and are added as two equality conditions, on Codice and
        /// CodiceFw06, to the same search. As with ReadByUsername, no match yields null and several
        /// matches throw.
        /// </summary>
        public UtenteFW ReadByUserCodeAndGroupCode(string userCode, string groupCode)
        {
            if (string.IsNullOrEmpty(userCode))
            {
                throw new ArgumentNullException("userCode");
            }

            if (string.IsNullOrEmpty(groupCode))
            {
                throw new ArgumentNullException("groupCode");
            }

            var searchInfo = new SimpleSearchRequestInfo("UtenteFWSet");
            searchInfo.AddSearch("Codice", SearchComparer.Equal, userCode);
            searchInfo.AddSearch("CodiceFw06", SearchComparer.Equal, groupCode);
            return this.Search(searchInfo).Cast<UtenteFW>().SingleOrDefault();
        }
        
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public UtenteFWBiz()
        {
            this.PartialConstructor();
        }

        protected override string MetaDataBizName
        {
            get
            {
                return Informations.BizName;
            }
        }

        public static class Informations
        {
            public const string BizName = "UtenteFWBiz";
        }
    }
}
