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
    /// <summary>
    /// Resolves article codes for the current company, by alternative search when editing or by
    /// creating a new entity while inserting.
    /// </summary>
    public class ArticoloConverter : GenericEntityValueConverter
    {
        private readonly IArticoloProvider _service;
        private readonly decimal _aziendaCorrente;
        private readonly IParametroMagazzinoContract _parMag;

        internal ArticoloConverter(IArticoloProvider service, string entityRootName, string propertyName)
            : base(service, entityRootName, propertyName)
        {
            _service = service;

            ISessionDataProvider sessionData = FrameworkServices.SessionData;
            _aziendaCorrente = sessionData.AziendaCorrente.Codice;
            _parMag = sessionData.ParametriMagazzino;
        }

        public override BaseKey CreateKey(object keyElement, CultureInfo culture)
        {
            if (keyElement == null)
            {
                return null;
            }

            BaseKey key = base.CreateKey(keyElement, culture);

            // Every key is scoped to the current session company through the Ditta property.
            key.SetPropertyValue("Ditta", _aziendaCorrente);

            return key;
        }

        public override BaseEntity Decode(BaseKey key)
        {
            if (key == null)
            {
                return null;
            }

            string moduleNamespace = "SolraDex.Alyante.Biz.MG_TabelleModulo";
            string full_class_name = string.Format("{0}.{1}", moduleNamespace, "ArticoloService");

            // The article service is created on each decode from the MG_TabelleModulo module;
            // failure to create it is fatal.
            IArticoloServiceContract svc= new BizService().CreateBiz<IArticoloServiceContract>(moduleNamespace, full_class_name);
            if (svc == null)
            {
                string error = string.Format("'BizService' failed to create a 'IArticoloServiceContract' instance using assemblyName '{0}' and fullClassName '{1}'", moduleNamespace, full_class_name);

                if (Logger.IsFatalEnabled())
                {
                    Logger.Fatal(error);
                }
                throw new InvalidOperationException(error);
            }
            string pCode = (string)key.GetPropertyValue( "CodiceArticoloMG" );
            IArticoloContract ariCont;
            // In insert mode the code is turned into a new entity instead of being searched.
            if (_service.IsInInsert)
            {
                ariCont = svc.DecodeAndCreateNewEntity(pCode, null);
            }
            else
            {
                bool forceSelection = false;
                // Search uses the given code, the MG66-only flag, warehouse search parameters and
                // the customer/supplier type and code.
                var par = new RicercaArticoloParams(pCode, _service.CercaSoloInMG66, _parMag.Ricerche, _service.TipoCF, _service.CodCliFor);
                ariCont = svc.DecodeArticoloByRicercaAlternativa(par, out forceSelection);
                // Several matches need a choice by the user: the customer/supplier lookup is
                // opened and no entity is returned for now.
                if (forceSelection)
                {
                    _service.StartCliForLookup();
                    return null;
                }
                if (ariCont == null)
                {
                    return null;
                }
            }
            return ariCont as BaseEntity; 
        }

        public override object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            object oRet = base.Convert(value, targetType, parameter, culture);
            if (oRet == null)
            {
                return null;
            }
            // Displayed codes are right-padded with spaces to 25 characters, e.g. "A12" becomes
            // "A12" plus 22 spaces.
            return ((string)oRet).PadRight(25);
        }

        public override object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture) 
        {
            object oRet = base.ConvertBack(value, targetType, parameter, culture);
            // While inserting, an unresolved value is still turned into a key and decoded so a new
            // article can be created from it.
            if ((oRet == null) && (_service.IsInInsert))
            {
                string sRet = value as string;
                if (sRet == null)
                {
                    if (Logger.IsDebugEnabled())
                    {
                        Logger.Debug("BaseEntityValueConverter.ConvertBack: Convert.ToString '{0}' ({1})", value, value != null ? value.GetType() : null);
                    }

                    // Non-string input is converted with the binding culture before building the
                    // key.
                    sRet = System.Convert.ToString(value, culture);
                }

                BaseKey key = CreateKey(sRet, culture);
                oRet = Decode(key);
            }
            return oRet;
        }
    }
}
