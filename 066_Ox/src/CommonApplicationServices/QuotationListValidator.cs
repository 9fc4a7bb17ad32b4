/*
 * Validates the start and end dates of a quotation list header with a single handler, held in a
 * static list that the base class reads through ValidateHandlers. The handler tests its rules in
 * order. On the first failing rule it appends a resource message, sets IsError and returns, so at
 * most one date error is reported.
 */
using System;
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.Ressources;
using Ox.CommonApplicationServices.ValidatorClasses;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity.Helpers;
using Ox.Sys.JalsaLio.Helpers;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.Cache;
using Ox.Framework.Sys.Cache.Helpers;
using Ox.Sys.JalsaLio.ValidatorClasses;
using Ox.Framework.DataModel;

namespace Ox.CommonApplicationServices
{
	internal sealed class QuotationListValidator : AbstractServiceValidatorBase<IQuotationListHeaderEntity>
	{
		
		#region Handle validate ( EntityValidateHandlers ) : static Field !
		private static EntityValidateHandlers<IQuotationListHeaderEntity> handlers = init();
		private static EntityValidateHandlers<IQuotationListHeaderEntity> init()
		{
			return new EntityValidateHandlers<IQuotationListHeaderEntity>()
				{
					new ValidateHandler<IQuotationListHeaderEntity, ResultService>(ValidateDates),
				};
		}
		
		private static void ValidateDates(IQuotationListHeaderEntity OrderList, ResultService result)
		{
			// The date built here is the earliest accepted value, and it is compared by date only.
			// A start or end earlier than it is rejected.
			DateTime _maximumDate = new DateTime(2013, 1,1);
			if(OrderList.StartDate != null)
			{
				if ( DateUtils.CompareDateTime(TypeCompareDateTime.CompareDate, OrderList.StartDate.Value, _maximumDate) < 0)
				{
					result.AppendLine( STRUtils.Format( SR.StartDateMinimum, _maximumDate.ToShortDateString()));
					result.IsError = true;
					return;
				}
			}
			// Dates must come as a pair, so an end without a start, or a start without an end, is
			// rejected. When both are null, every check passes.
			if(OrderList.EndDate != null)
			{
				if ( DateUtils.CompareDateTime( TypeCompareDateTime.CompareDate, OrderList.EndDate.Value, _maximumDate) < 0)
				{
					result.AppendLine( STRUtils.Format( SR.EndDateMinimum, _maximumDate.ToShortDateString()));
					result.IsError = true;
					return;
				}
			}
			else
			{
				if(OrderList.StartDate != null)
				{
					result.AppendLine( STRUtils.Format( SR.EndOrderDateIsNull, _maximumDate.ToShortDateString()));
					result.IsError = true;
					return;
				}
			}
			if(OrderList.StartDate == null)
			{
				if(OrderList.EndDate != null)
				{
					result.AppendLine( STRUtils.Format( SR.StartOrderDateIsNull, _maximumDate.ToShortDateString()));
					result.IsError = true;
					return;
				}
			}
			if(OrderList.StartDate != null)
			{
				if(OrderList.EndDate != null)
				{
					// This check runs only once both dates have passed the earlier rules. An end
					// that compares earlier than the start under the CompareDateTimeP mode adds
					// StartDateGreaterThanEndDate.
					if(DateUtils.CompareDateTime(TypeCompareDateTime.CompareDateTimeP, OrderList.EndDate.Value, OrderList.StartDate.Value) < 0)
					{
						result.AppendLine(SR.StartDateGreaterThanEndDate);
						result.IsError = true;
						return;
					}
				}
			}
			
		}
		
				
		/// <summary>
		/// Return a CollectionBase with all delegate tests !
		/// </summary>
		protected override EntityValidateHandlers<IQuotationListHeaderEntity> ValidateHandlers
		{
			get
			{
				return handlers;
			}
		}
		
		#endregion
	}
}
