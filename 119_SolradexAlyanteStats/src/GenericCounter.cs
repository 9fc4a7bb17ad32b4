/*
 * Defines a generic counter keyed by a program StartId and a counter id, plus an optional list of
 * named attribute values. The constructors chain so that every instance starts with Mode Reset.
 * The enum overload casts the counter id to int and forwards to the int overload. StartId is kept
 * in memory only, while Mode, CounterId and CounterCount are written as attributes.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;

using Solradex.Alyante.Stats.Fwk;

namespace Solradex.Alyante.Stats {
    public class GenericCounter {
        /// <summary>
        /// Static, so XmlSerializer does not write these as part of a counter.
        /// </summary>
        public static readonly int UnmanagedValue = -99;
        public static readonly int ErrorValue = -1;
        #region Constructor

        public GenericCounter() {
            Mode = SendMode.Reset;
        }
        /// <summary>
        /// Crea un contenitore informazioni sulle istanze aperte di un programma 
        /// </summary>
        /// <param name="startId">Identificativo prgrammma</param>
        /// <param name="counterId">Identificativo contatore</param>
        /// <param name="counterCount">Numero di istanze applicative aperte</param>
        public GenericCounter(int startId, CounterId counterId, int counterCount)
            : this(startId, (int)counterId, counterCount) {
        }

        /// <summary>
        /// Crea un contenitore informazioni sulle istanze aperte di un programma 
        /// </summary>
        /// <param name="startId">Identificativo prgrammma</param>
        /// <param name="counterId">Identificativo contatore</param>
        /// <param name="counterCount">Numero di istanze applicative aperte</param>
        public GenericCounter(int startId, int counterId, int counterCount) : this() {
            // Runs after this() has set Mode to Reset, so both three-argument constructors leave
            // Mode at Reset. The enum overload arrives here with its counter id already cast to
            // int, so a member whose value is 3 becomes CounterId 3.
            StartId = startId;
            CounterId = counterId;
            CounterCount = counterCount;
        }

        #endregion

        #region Public Properies

        [XmlIgnore()]
        public int StartId { get; set; }

        [XmlAttribute("Mode")]
        public SendMode Mode { get; set; }

        [XmlAttribute("CounterId")]
        public int CounterId { get; set; }

        [XmlAttribute("CounterCount")]
        public int CounterCount { get; set; }

        /// <summary>
        /// Null by default, so no Attribute element is written until a caller assigns a list.
        /// </summary>
        [XmlElement("Attribute")]
        public AttributeInfoList Attribute { get; set; }

        public CustomExtension Custom { get; set; }

        #endregion
    }

    public class AttributeInfoList : SerializableList<AttributeInfo> {
        public AttributeInfoList() : base() {
        }

        public override List<AttributeInfo> Items {
            get;
            set;
        }
    }

    public class AttributeInfo {
        #region Constructor

        public AttributeInfo() {

        }
        #endregion

        #region Public Properies

        [XmlAttribute("AttributeCode")]
        public string AttributeCode { get; set; }

        [XmlAttribute("AttributeValue")]
        public string AttributeValue { get; set; }

        [XmlAttribute("AttributeName")]
        public string AttributeName { get; set; }

        #endregion
    }


}
