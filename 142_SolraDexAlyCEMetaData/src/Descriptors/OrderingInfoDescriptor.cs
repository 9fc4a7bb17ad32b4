/*
 * Serializable rule for sorting one property of an entity, with a sort direction and a position
 * among the other rules. The public properties hold the state. Each explicit interface member only
 * reads or writes the matching public property, so both views of the object always stay in step.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Common.Components.OData;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    [DataContract(IsReference = true)]
    public class OrderingInfoDescriptor : IOrderingInfoDescriptor
    {
        #region Public properties

        [DataMember]
        public string EntityName { get; set; }

        [DataMember]
        public string PropertyName { get; set; }

        /// <summary>
        /// Position holds this rule's place among several sort rules. The code does not check or
        /// limit its range.
        /// </summary>
        [DataMember]
        public int Position { get; set; }

        [DataMember]
        public OrderingMode OrderMode { get; set; }

        /// <summary>
        /// Marks the entry as a row-number column, not a plain sort key. This flag is not shown by
        /// ToString.
        /// </summary>
        [DataMember]
        public bool IsRowNumber { get; set; }

        #endregion
        #region IOrderingInfoDescriptor Members

        /// <summary>
        /// This forwards to EntityName, and the other explicit members below follow the same
        /// pattern. Changing one public property therefore changes what the interface reports.
        /// </summary>
        string IOrderingInfoDescriptor.EntityName
        {
            get { return this.EntityName; }
            set { this.EntityName = value; }
        }

        string IOrderingInfoDescriptor.PropertyName
        {
            get { return this.PropertyName; }
            set { this.PropertyName = value; }
        }

        int IOrderingInfoDescriptor.Position
        {
            get { return this.Position; }
            set { this.Position = value; }
        }

        OrderingMode IOrderingInfoDescriptor.OrderMode
        {
            get { return this.OrderMode; }
            set { this.OrderMode = value; }
        }

        bool IOrderingInfoDescriptor.IsRowNumber
        {
            get { return this.IsRowNumber; }
            set { this.IsRowNumber = value; }
        }

        #endregion
        #region Public methods

        /// <summary>
        /// Restituisce la rappresentazione in forma testuale dell'oggetto.
        /// </summary>
        /// <returns>La stringa rappresentativa.</returns>
        public override string ToString()
        {
            // Example: entity "Order", property "Date", position 1 gives "EntityName: Order,
            // PropertyName: Date, Position: 1, OrderMode: " followed by the enum value's name.
            return string.Format("EntityName: {0}, PropertyName: {1}, Position: {2}, OrderMode: {3}", this.EntityName, this.PropertyName, this.Position, this.OrderMode);
        }
        #endregion
    }
}
