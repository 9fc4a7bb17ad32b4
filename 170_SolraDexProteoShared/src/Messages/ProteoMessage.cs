using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using SolraDex.Proteo.Shared.Exceptions;

namespace SolraDex.Proteo.Shared.Messages
{
    [Serializable]
    public class ProteoMessage
    {
        public ProteoMessage()
        {
            // Each instance gets a fresh Id, and Equals and GetHashCode rely on it alone.
            Id = Guid.NewGuid();
            Parts = new Dictionary<string, object>();
            Faults = new Collection<ProteoException>();
            // Local time, not UTC; CompletionDate stays at DateTime.MinValue until it is set.
            CreationDate = DateTime.Now;
            // Every message starts with this Action unless a caller overwrites it.
            Action = "proteo";
        }

        /// <summary>
        /// Chains to the parameterless constructor first, so the Id, Parts, Faults, CreationDate
        /// and Action defaults are set before these fields.
        /// </summary>
        public ProteoMessage(ProteoMessageType msgType, ProteoMessageDirection direction, string correlationId, Guid processInstanceId)
            : this()
        {
            MessageType = msgType;
            Direction = direction;
            CorrelationId = correlationId;
            ProcessInstanceId = processInstanceId;
        }

        /// <summary>
        /// Same as the four-argument constructor, plus FormId; all other fields keep their
        /// defaults.
        /// </summary>
        public ProteoMessage(ProteoMessageType msgType, ProteoMessageDirection direction, string correlationId, Guid processInstanceId, string formId)
            : this()
        {
            MessageType = msgType;
            Direction = direction;
            CorrelationId = correlationId;
            ProcessInstanceId = processInstanceId;
            FormId = formId;
        }

        /// <summary>
        ///     Id univoco del messaggio
        /// </summary>
        public Guid Id { get; set; }

        public string Action { get; set; }

        /// <summary>
        ///     Se è un msg da applicazione verso proteo, indica il comando richiesto
        /// </summary>
        /// <see cref="SolraDex.Proteo.Shared.Messages.ApplicationToProteoCommands" />
        public ApplicationToProteoCommands ApplicationToProteoCommand { get; set; }

        /// <summary>
        ///     Se è un msg da applicazione verso un servizio, indica il comando richiesto
        /// </summary>
        /// <see cref="SolraDex.Proteo.Shared.Messages.ApplicationToServiceCommands" />
        public ApplicationToServiceCommands ApplicationToServiceCommand { get; set; }

        public ProteoApplicationType ApplicationType { get; set; }

        public DateTime CompletionDate { get; set; }

        public string CorrelationId { get; set; }

        /// <summary>
        ///     Auto settata a <see cref="DateTime.Now" /> quando viene creato il messaggio
        /// </summary>
        public DateTime CreationDate { get; set; }

        public string Description { get; set; }

        public string Destination { get; set; }

        /// <summary>
        ///     Se è un msg da device verso proteo, indica il comando richiesto
        /// </summary>
        /// <see cref="SolraDex.Proteo.Shared.Messages.DeviceToProteoCommands" />
        public DeviceToProteoCommands DeviceToProteoCommand { get; set; }

        /// <summary>
        ///     Se è un msg da device verso un servizio, indica il comando richiesto
        /// </summary>
        /// <see cref="SolraDex.Proteo.Shared.Messages.DeviceToServiceCommands" />
        public DeviceToServiceCommands DeviceToServiceCommand { get; set; }

        public ProteoDeviceType DeviceType { get; set; }

        public ProteoMessageDirection Direction { get; set; }

        public string EventName { get; set; }

        public string ExternalApplicationName { get; set; }

        public string FormFilename { get; set; }

        public string FormId { get; set; }

        public ProteoProgramType ProgramType { get; set; }

        public ProteoMessageType MessageType { get; set; }

        public string OperationName { get; set; }

        public Guid ProcessInstanceId { get; set; }

        /// <summary>
        ///     Se è un msg da proteo verso applicazione, indica il comando richiesto
        /// </summary>
        /// <see cref="SolraDex.Proteo.Shared.Messages.ProteoToApplicationCommands" />
        public ProteoToApplicationCommands ProteoToApplicationCommand { get; set; }

        /// <summary>
        ///     Se è un msg da proteo verso device, indica il comando richiesto
        /// </summary>
        /// <see cref="SolraDex.Proteo.Shared.Messages.ProteoToDeviceCommands" />
        public ProteoToDeviceCommands ProteoToDeviceCommand { get; set; }

        /// <summary>
        ///     Se è un msg autoreply
        /// </summary>
        /// <see cref="SolraDex.Proteo.Shared.Messages.ProteoToProteoCommands" />
        public ProteoToProteoCommands ProteoToProteoCommand { get; set; }

        /// <summary>
        ///     Se è un msg da proteo verso un servizio, indica il comando richiesto
        /// </summary>
        /// <see cref="SolraDex.Proteo.Shared.Messages.ProteoToServiceCommands" />
        public ProteoToServiceCommands ProteoToServiceCommand { get; set; }

        public string ServiceAction { get; set; }

        public string ServiceId { get; set; }

        public string ServiceName { get; set; }

        /// <summary>
        ///     Se è un msg da servizio verso un applicazione, indica il comando richiesto
        /// </summary>
        /// <see cref="SolraDex.Proteo.Shared.Messages.ServiceToApplicationCommands" />
        public ServiceToApplicationCommands ServiceToApplicationCommand { get; set; }

        /// <summary>
        ///     Se è un msg da servizio verso un device, indica il comando richiesto
        /// </summary>
        /// <see cref="SolraDex.Proteo.Shared.Messages.ServiceToDeviceCommands" />
        public ServiceToDeviceCommands ServiceToDeviceCommand { get; set; }

        /// <summary>
        ///     Se è un msg da servizio verso proteo, indica il comando richiesto
        /// </summary>
        /// <see cref="SolraDex.Proteo.Shared.Messages.ServiceToProteoCommands" />
        public ServiceToProteoCommands ServiceToProteoCommand { get; set; }

        public ProteoServiceType ServiceType { get; set; }

        public string Status { get; set; }

        public string Title { get; set; }

        /// <summary>
        ///     Lista dei parametri da passare per l'esecuzione di un comando
        /// </summary>
        public IDictionary<string, object> Parts;

        /// <summary>
        ///     Lista degli errori che possono sopravvenire durante l'esecuzione
        /// </summary>
        public IList<ProteoException> Faults;

        /// <summary>
        ///     Metodo comodo per aggiungere parametri al comando
        /// </summary>
        /// <exception cref="ArgumentException">
        ///     Viene Generata se si cerca di aggiungere un elemento con la stessa chiave di
        ///     uno gi&agrave; memorizzato
        /// </exception>
        /// <param name="key">chiave</param>
        /// <param name="val">valore</param>
        public void AddPart(string key, object val)
        {
            // Wraps the pair so the duplicate-key check lives in one overload.
            AddPart(new KeyValuePair<string, object>(key, val));
        }

        public void AddPart(KeyValuePair<string, object> input)
        {
            var key = input.Key;
            // Duplicate keys are rejected with the key in the error text; with the default
            // Dictionary, a null key throws ArgumentNullException here.
            if (Parts.ContainsKey(key))
            {
                var msg = string.Format("key already added: {0}", key);
                throw new ArgumentException(msg);
            }

            // Values may be null; only keys are checked.
            Parts.Add(key, input.Value);
        }

        public bool ContainsPart(string key)
        {
            return Parts.ContainsKey(key);
        }

        public void RemovePart(string key)
        {
            // Removing a missing key does nothing and raises no error.
            if (Parts.ContainsKey(key))
                Parts.Remove(key);
        }

        protected bool Equals(ProteoMessage other)
        {
            // Identity is the Id alone, so two messages with the same Id are equal whatever their
            // other fields hold.
            return Id.Equals(other.Id);
        }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj)) return false;
            if (ReferenceEquals(this, obj)) return true;
            // Requires an exact type match, so a subclass instance never equals a base instance
            // with the same Id.
            if (obj.GetType() != GetType()) return false;
            return Equals((ProteoMessage) obj);
        }

        public override int GetHashCode()
        {
            // The hash follows the settable Id; changing Id while the message is held in a hash
            // set or used as a dictionary key makes it unfindable.
            return Id.GetHashCode();
        }

        public override string ToString()
        {
            // Only the Id is printed, so log lines show nothing of the command or payload.
            return string.Format("Id: {0}", Id);
        }
    }
}
