/*
 * Converts between account entities and their keys for an account-entry control, reading accounts
 * through an account business object and the control acting as provider. Keys get the session's
 * account-plan group added, Decode reads the entity back with the provider's customer/supplier
 * settings, and IsValid checks the shape of the account code.
 */
using System;
using System.Globalization;
using System.Linq;
using SolraDex.AlyCE.UI.Common.Binders.Converters;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Shared.Contracts.Biz;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.Biz;

namespace SolraDex.AlyCE.UI.Components
{
    public class DefContoConverter : GenericEntityValueConverter
    {
        public const int MaxLength = 10;
        
        #region Fields
        
        private readonly IContoPDCBizContract _biz;
        private readonly IDefContoProvider _service;

        #endregion

        #region Constructor
        
        /// <summary>
        /// The service must also implement IHasFilterInfo, since it is cast for the base
        /// constructor; a business object that can't be created is logged and stops construction
        /// with InvalidOperationException.
        /// </summary>
        internal DefContoConverter(
             IDefContoProvider service,
             string entityRootName,
             string propertyName)
            : base((IHasFilterInfo)service, entityRootName, propertyName)
        {
            IBizService bizService = new BizService();
            _biz = (IContoPDCBizContract)bizService.CreateBiz("ContoPdcCGBiz");
            if (_biz == null)
            {
                var message =
                    "'BizService' failed to create a 'IContoPDCBizContract' instance using bizName 'ContoPdcCGBiz'";
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error(message);
                }
                throw new InvalidOperationException(message);
            }
            _service = service;
        }

        #endregion

        #region Public Members

        public override BaseKey CreateKey(object keyElement, CultureInfo culture)
        {
            var baseKey = base.CreateKey(keyElement, culture);
            // aggiungo questo come chiave
            var gruppoCg10 = FrameworkServices.SessionData.GruppoPianoDeiConti.Gruppo;
            // Every key carries the session group as GruppoCg10, which Decode reads back.
            baseKey.SetPropertyValue("GruppoCg10", gruppoCg10);

            return baseKey;
        }

        public override object Convert(
             object value,
             Type targetType,
             object parameter,
             CultureInfo culture)
        {
            var conto = value as IContoPDCContract;
            if (conto == null)
                return base.Convert(value, targetType, parameter, culture);

            var cliFor = conto.CliFor;
            // Only accounts that manage customers/suppliers and have one attached are rewritten;
            // all others get the base conversion.
            if (!conto.GestisciCliFor || cliFor == null)
                return base.Convert(value, targetType, parameter, culture);

            var cliForCode = cliFor.CliFor.ToString();

            // The tail of Conto is replaced by the customer/supplier code: Conto "4100000123" with
            // code 4567 keeps its first 6 characters and yields "4100004567".
            return string.Format(conto.Conto.Substring(0, conto.Conto.Length - cliForCode.Length)) + cliForCode;
        }

        public override BaseEntity Decode(BaseKey key)
        {
            if (key == null)
                return null;

            // GruppoCg10 is converted to decimal for the read, and the provider supplies the flag
            // and the two mastro codes that _biz.Read also takes.
            var gruppo = System.Convert.ToDecimal(key.GetPropertyValue("GruppoCg10"));
            var conto = (string) key.GetPropertyValue("Conto");

            return (BaseEntity) _biz.Read(
                gruppo,
                conto,
                _service.GestisciCliFor,
                _service.CodiceMastroCliente,
                _service.CodiceMastroFornitore);
        }

        /// <summary>
        /// A key is valid only when Conto is non-empty, made of digits alone and exactly MaxLength
        /// (10) long; each rejection is logged as a warning. char.IsDigit also accepts non-ASCII
        /// decimal digits.
        /// </summary>
        public bool IsValid(BaseKey key)
        {
            if (key == null)
            {
                return false;
            }

            var conto = (string) key.GetPropertyValue("Conto");
            // v. 7.51 non è più possibile inserire una stringa vuota
            if (string.IsNullOrEmpty(conto))
            {
                Logger.Warn("invalid value '{0}': expected a value", conto);
                return false;
            }

            if (!conto.All(char.IsDigit))
            {
                Logger.Warn("invalid value '{0}': expected numbers only", conto);
                return false;
            }

            if (conto.Length != MaxLength)
            {
                Logger.Warn("invalid value '{0}': expected exactly 10 numbers", conto);
                return false;
            }

            return true;
        }

        #endregion
    }
}
