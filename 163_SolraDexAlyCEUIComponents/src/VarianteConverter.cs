/*
 * Converts between a variant code shown in the control and the article entity behind it. CreateKey
 * stamps the key with the company code captured at construction, and Decode reads the option code
 * from that key and the article code from the IVarianteProvider, then asks a freshly created
 * article service either to create a new entity, when the provider is in insert mode, or to decode
 * and publish an existing one. Convert pads the base result to 20 characters, and ConvertBack runs
 * the reverse path through CreateKey and Decode.
 */
using System;
using System.Globalization;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Shared.Contracts.Services;
using SolraDex.AlyCE.UI.Common.Binders.Converters;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Services;


namespace SolraDex.AlyCE.UI.Components
{
    public class VarianteConverter : GenericEntityValueConverter
    {
        private readonly IVarianteProvider _service;
        /// <summary>
        /// Company code read once from the session in the constructor and reused for every key this
        /// instance creates.
        /// </summary>
        private readonly decimal _aziendaCorrente;

        internal VarianteConverter(IVarianteProvider service, string entityRootName, string propertyName)
            : base((IHasFilterInfo)service, entityRootName, propertyName)
        {
            this._service = service;           
            var current = FrameworkServices.SessionData;
            _aziendaCorrente = current.AziendaCorrente.Codice;            
        }

        public override BaseKey CreateKey(object keyElement, CultureInfo culture)
        {
            // Null input yields null, which Decode and VarianteValidationRule both treat as no
            // key.
            if (keyElement == null)
                return null;
            var key = base.CreateKey(keyElement, culture);
            key.SetPropertyValue("Ditta", _aziendaCorrente);
            return key;
        }

        public override BaseEntity Decode(BaseKey key)
        {
            if (key == null)
                return null;
        
            const string assemblyName = "SolraDex.Alyante.Biz.MG_TabelleModulo";
            const string fullClassName = assemblyName + "." + "ArticoloService";
            // The article service is created on every Decode call; a failure is logged and throws
            // InvalidOperationException.
            IArticoloServiceContract IArticoloService = ((IBizFactory)new BizService()).CreateBiz<IArticoloServiceContract>(assemblyName, fullClassName);
            if (IArticoloService == null)
            {
                var message = string.Format("'BizService' failed to create a 'IArticoloServiceContract' instance using assemblyName '{0}' and fullClassName '{1}'", assemblyName, fullClassName);
                if (Logger.IsFatalEnabled())
                    Logger.Fatal(message);
                throw new InvalidOperationException(message);
            }
            String CodiceArticolo = _service.CodiceArticolo;
            // The option code comes from the key's OpzioneMg5e property, the same property name
            // VariantePropertyBindingConfig passes in.
            String CodiceVariante = (String)key.GetPropertyValue("OpzioneMg5e");
            var variante = (IArticoloContract)null;
            if (_service.IsInInsert)
            {
                variante = IArticoloService.DecodeAndCreateNewEntity(CodiceArticolo, CodiceVariante);              
            }
            else {
                variante = IArticoloService.DecodeAndPublish(CodiceArticolo, CodiceVariante);
            }
            // A result that is not a BaseEntity becomes null.
            return variante as BaseEntity;
         
        }
        public override object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            var retV = base.Convert(value, targetType, parameter, culture);
            // Null passes through; any other result is padded with spaces to at least 20
            // characters, so "A1" becomes "A1" plus 18 spaces, while longer strings stay
            // unchanged.
            if (retV == null)
                return retV;
            else
                return ((string)(retV)).PadRight(20);

        }
        public override object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            // Null stays null and flows through CreateKey and Decode to a null entity.
            var val = value == null ? null : System.Convert.ToString(value, culture);
            var key = CreateKey(val, culture);
            return Decode(key);
        }
    }
}
