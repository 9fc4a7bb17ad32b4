/*
 * Converts between an entity and its key, where the key pairs a "Conto" string with a decimal
 * "CodicePc01" supplied by the provider. The constructor obtains a biz contract from BizService
 * and throws if none is created. CreateKey stamps the provider's current CodicePdc onto the base
 * key, and Decode passes both key parts plus the provider's SearchFilters to that contract.
 * IsValid accepts a key only when its Conto has exactly MaxLength characters. The provider also
 * serves as the base class's filter source, so it must implement IHasFilterInfo.
 */
using System;
using System.Globalization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Contracts.Biz;
using SolraDex.AlyCE.UI.Common.Binders.Converters;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Common.Styles;

namespace SolraDex.AlyCE.UI.Components
{
    /// <summary>
    /// Conversion logic for Conto/CodicePdc pair.
    /// </summary>
    public  class ContoCoinConverter : SolraDex.AlyCE.UI.Common.Binders.Converters.GenericEntityValueConverter
    {
        /// <summary>
        /// Holds the max length allowed when providing new values.
        /// </summary>
        public const int MaxLength = 15;

        /// <summary>
        /// Created once per converter and reused by every Decode call.
        /// </summary>
        private readonly IContoAnaliticoBizContract _biz;
        /// <summary>
        /// Supplies the CodicePdc stamped on new keys and the SearchFilters used in Decode.
        /// </summary>
        private readonly IContoCoinProvider _service;
        #region Costructor
        internal ContoCoinConverter(IContoCoinProvider service, string entityRootName, string propertyName)
            : base((IHasFilterInfo)service, entityRootName, propertyName)
        {
            _service = service;
            var bizService = new BizService();
            _biz = (IContoAnaliticoBizContract)((SolraDex.AlyCE.Biz.IBizFactory)bizService).CreateBiz("ContoAnaliticoCIBiz");
            // Without a contract every Decode would fail, so construction stops here instead.
            if (_biz == null)
            {
                var msg = "'BizService' failed to create a 'IContoAnaliticoBizContract' instance using bizName 'ContoAnaliticoBiz'";
                if (Logger.IsErrorEnabled()) { Logger.Error(msg); };
                throw new InvalidOperationException(msg);
            }
        }
        #endregion

        /// <summary>
        /// Creates the key.
        /// </summary>
        /// <param name="keyElement">The key element.</param>
        /// <param name="culture">The culture.</param>
        /// <returns></returns>
        public override BaseKey CreateKey(object keyElement, CultureInfo culture)
        {
            var key = base.CreateKey(keyElement, culture);
            // Overwrites whatever CodicePc01 the base key held with the provider's value at
            // creation time.
            key.SetPropertyValue("CodicePc01", _service.CodicePdc);
            return key;
        }

        /// <summary>
        /// Decode a value as a collection of values.
        /// </summary>
        /// <param name="key">Value to decode.</param>
        /// <returns>The decoded value.</returns>
        public override BaseEntity Decode(BaseKey key)
        {
            if (key == null)
            {
                return null;
            }
            // Convert.ToDecimal turns a null CodicePc01 into 0.
            var codicePdc = System.Convert.ToDecimal(key.GetPropertyValue("CodicePc01"));
            var conto = (string)key.GetPropertyValue("Conto");
            var entity = _biz.Decode(codicePdc, conto, _service.SearchFilters);
            return (BaseEntity)entity;
        }

        /// <summary>
        /// Determines whether the specified key is valid.
        /// </summary>
        /// <param name="key">The key.</param>
        public bool IsValid(BaseKey key)
        {
            if (key == null)
            {
                return false;
            }
            var value = (string)key.GetPropertyValue("Conto");
            if (string.IsNullOrEmpty(value))
            {
                Logger.Warn("invalid value '{0}': expected a value", value);
                return false;
            }
            // Example: a 14-character Conto fails here, while a 15-character one passes.
            if (value.Length != MaxLength)
            {
                Logger.Warn("invalid value '{0}': expected exactly 10 numbers", value);
                return false;
            }
            return true;
        }
    }
}
