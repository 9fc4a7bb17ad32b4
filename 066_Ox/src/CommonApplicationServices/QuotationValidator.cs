#region using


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

#endregion

namespace Ox.CommonApplicationServices
{
	/// <summary>
	/// Quotation entities are only checked for their Valnetia identifier; further rules are added
	/// to the handler list in init.
	/// </summary>
	internal sealed class QuotationValidator : AbstractServiceValidatorBase<IQuotationEntity>
	{
		#region Handle validate ( EntityValidateHandlers ) : static Field !

		/// <summary>
		/// One static handler list shared by all instances of this validator.
		/// </summary>
		private static EntityValidateHandlers<IQuotationEntity> handlers = init();


		private static EntityValidateHandlers<IQuotationEntity> init()
		{
			return new EntityValidateHandlers<IQuotationEntity>()
				{
					new ValidateHandler<IQuotationEntity, ResultService>(ValnetiaEntityValidator.ValidateValnetiaId),
				};
		}

		/// <summary>
		/// Return a CollectionBase with all delegate tests !
		/// </summary>
		protected override EntityValidateHandlers<IQuotationEntity> ValidateHandlers
		{
			get
			{
				return handlers;
			}
		}

		#endregion
	}
}
