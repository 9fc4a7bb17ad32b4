/*
 * Holds a pair of order dates, a start and an end, as a serializable entity tied to
 * OrderPeriodValidator through its ServiceValidator attribute. The properties are plain
 * pass-throughs with no checks of their own.
 */
using System;
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.Ressources;
using Ox.Framework.Sys.Error;
using System.Xml.Serialization;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;
namespace Ox.CommonApplicationServices
{
	/// <summary>
	/// Modélise une fourchette de dates de commande.
	/// </summary>
	[Serializable]
	[XmlRoot("OrderPeriod")]
    [ServiceValidator(typeof(OrderPeriodValidator))]
    public class OrderPeriodEntity : BaseEntity, IOrderPeriodEntity
	{
		#region Attributes
		/// <summary>
		/// DateTime is a value type, so both dates hold DateTime.MinValue until they are set.
		/// </summary>
		private DateTime startDate;
		private DateTime endDate;
		#endregion

		#region Public Properties

		public DateTime StartDate
		{
			get { return startDate; }
			set { startDate = value; }
		}

		public DateTime EndDate
		{
			get { return endDate; }
			set { endDate = value; }
		}
		#endregion

		#region Constructors

		/// <summary>
		/// Construction d'une instance.
		/// </summary>
		internal OrderPeriodEntity()
			: base()  
		{ }

		#endregion
	}

}
