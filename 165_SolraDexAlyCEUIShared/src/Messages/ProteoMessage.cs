/*
 * Defines a serializable message envelope that carries routing enums and strings, correlation and
 * process identifiers, a dictionary of named parts and a list of faults. Every constructor chains
 * to the parameterless one, which sets a fresh Id, empty collections, the local creation time and
 * the fixed Action value; the other two then fill in type, direction, correlation and process ids.
 * Equality and hashing rest on Id alone.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using SolraDex.AlyCE.UI.Shared.Exceptions;

namespace SolraDex.AlyCE.UI.Shared.Messages
{
    [Serializable]
    public class ProteoMessage
    {
        /// <summary>
        /// Default for Action, assigned by every constructor through the parameterless one.
        /// </summary>
        public const string ActionKey = "proteo";

        public ProteoMessage()
        {
            // A new Guid per instance gives each message the identity used by Equals and
            // GetHashCode.
            Id = Guid.NewGuid();
            // Created here so the part methods find a dictionary unless a caller replaces the
            // public field.
            Parts = new Dictionary<string, object>();
            Faults = new Collection<ProteoException>();
            // Local time rather than UTC.
            CreationDate = DateTime.Now;
            Action = ActionKey;
        }

        /// <summary>
        /// this() runs first, so Id, collections, date and Action are already set when these fields
        /// are assigned.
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
        /// Same as the previous constructor, plus FormId.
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

        public Guid Id { get; set; }

        public string Action { get; set; }

        public ApplicationToProteoCommands ApplicationToProteoCommand { get; set; }

        public ApplicationToServiceCommands ApplicationToServiceCommand { get; set; }

        public ProteoApplicationType ApplicationType { get; set; }

        /// <summary>
        /// No constructor sets this, so it stays DateTime.MinValue until assigned.
        /// </summary>
        public DateTime CompletionDate { get; set; }

        public string CorrelationId { get; set; }

        public string CallerId { get; set; }
        
        public DateTime CreationDate { get; set; }

        public string Description { get; set; }
        
        public string Destination { get; set; }
        
        public DeviceToProteoCommands DeviceToProteoCommand { get; set; }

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
        
        public ProteoToApplicationCommands ProteoToApplicationCommand { get; set; }
        
        public ProteoToDeviceCommands ProteoToDeviceCommand { get; set; }
        
        public ProteoToProteoCommands ProteoToProteoCommand { get; set; }
        
        public ProteoToServiceCommands ProteoToServiceCommand { get; set; }
        
        public string ServiceAction { get; set; }
        
        public string ServiceId { get; set; }
        
        public string ServiceName { get; set; }
        
        public ServiceToApplicationCommands ServiceToApplicationCommand { get; set; }
        
        public ServiceToDeviceCommands ServiceToDeviceCommand { get; set; }
        
        public ServiceToProteoCommands ServiceToProteoCommand { get; set; }
        
        public ProteoServiceType ServiceType { get; set; }
        
        public string Status { get; set; }

        public string Title { get; set; }

        /// <summary>
        /// Public fields rather than properties, so callers may swap them out; the part methods
        /// work on whatever instance is stored here.
        /// </summary>
        public IList<ProteoException> Faults;

        public IDictionary<string, object> Parts;

        public void AddPart(string key, object val)
        {
            // Wraps the pair so both overloads share one duplicate-key check.
            AddPart(new KeyValuePair<string, object>(key, val));
        }

        public void AddPart(KeyValuePair<string, object> input)
        {
            var key = input.Key;
            // Adding "x" twice fails on the second call with an ArgumentException naming "x", and
            // the first value stays in place.
            if (Parts.ContainsKey(key))
            {
                throw new ArgumentException(string.Format("key already added: {0}", key));
            }

            Parts.Add(key, input.Value);
        }

        public bool ContainsPart(string key)
        {
            return Parts.ContainsKey(key);
        }

        public void RemovePart(string key)
        {
            // An absent key is a no-op, so removal does not throw for missing keys.
            if (Parts.ContainsKey(key))
            {
                Parts.Remove(key);
            }
        }

        /// <summary>
        /// Only Id is compared; every other field is ignored.
        /// </summary>
        protected bool Equals(ProteoMessage other)
        {
            return Id.Equals(other.Id);
        }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj)) return false;
            if (ReferenceEquals(this, obj)) return true;
            // Runtime types must match exactly, so a subclass instance never equals a plain
            // ProteoMessage, even with the same Id.
            if (obj.GetType() != GetType()) return false;
            return Equals((ProteoMessage)obj);
        }

        public override int GetHashCode()
        {
            // Matches Equals; changing Id after using the message as a hash key leaves it
            // unfindable.
            return Id.GetHashCode();
        }

        public override string ToString()
        {
            return $"Id: {Id}";
        }
    }
}
