using System;
using Ox.Sys.JalsaLio.Entity;
using Ox.CommonApplicationServices.Contracts;
using System.Xml.Serialization;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Class OrderLogisticsServiceProviderEntity.
    /// </summary>
    [Serializable]
    // Classe définissant l'entité OrderLogisticsServiceProvider.
    /// <pdm.file path="Development/ValnetiaServices/Service/Ox.OrderService.Contracts.TypeDefinition/Model/OrderLogisticsServiceProvider/Entity/OrderLogisticsServiceProviderEntity.cs" />
    [XmlRoot("LogisticsServiceProvider")]
    [ServiceValidator(typeof(OrderLogisticsServiceProviderValidator))]
    [System.ComponentModel.TypeConverterAttribute(typeof(System.ComponentModel.ExpandableObjectConverter))]
    public class OrderLogisticsServiceProviderEntity : ValnetiaEntity, IOrderLogisticsServiceProviderEntity
    {
        // Orderid
        /// <pdm.element name="Orderid" />
        int orderID;

        // LogisticsServiceProviderDate
        /// <pdm.element name="LogisticsServiceProviderDate" />
        DateTime date;

        // ShippingNote
        /// <pdm.element name="ShippingNote" />
        string instructions;

        #region getters & setters
        /// <summary>
        /// Orderid.
        /// </summary>
        /// <value>The Orderid.</value>
        public int OrderID
        {
            get { return orderID; }
            set { orderID = value; }
        }

        /// <summary>
        /// LogisticsServiceProviderDate.
        /// </summary>
        /// <value>The LogisticsServiceProviderDate.</value>
        public DateTime Date
        {
            get { return date; }
            set { date = value; }
        }
        /// <summary>
        /// ShippingNote.
        /// </summary>
        /// <value>The ShippingNote.</value>
        public string Instructions
        {
            get { return instructions; }
            set { instructions = value; }
        }
        #endregion

        /// <summary>
        /// Prevents a default instance of the LogisticsServiceProvider class from being created.
        /// </summary>
        internal OrderLogisticsServiceProviderEntity()
        {
            // Date is set twice to the same value; the second assignment has no further effect.
            Date = DateUtils.Aujourdhui();
            // Zero marks the order id as unset and is what ValidateOrderId rejects.
            OrderID = 0;
            Date = DateUtils.Aujourdhui();
            // A single space, not null, so a new entity passes the length rule and still carries a
            // non-null note until the caller replaces it.
            Instructions = " ";
        }

    }
}
