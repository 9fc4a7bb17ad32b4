using System;
using Ox.ProxyApplicationServices.Configuration;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Helpers;

namespace Ox.ProxyApplicationServices.Configuration
{
    /// <summary>
    /// Represente les informations sur une methode d'un service web
    /// </summary>
    internal sealed class WebMethodInfo
    {
        /// <summary>
        /// Immutable description of one web method: its name, URL, parameter description and how
        /// the single value is sent.
        /// </summary>
        private string nameMethod;
        private IServiceValidator validator;
        private string url;
        private IServicePropertyInfos propertyInfos;
        private ModeSendValue mode;

        public IServicePropertyInfos PropertyInfos
        {
            get { return propertyInfos; }
        }

        /// <summary>
        /// Nom de la méthode
        /// </summary>
        public string NameMethod
        {
            get { return nameMethod; }
        }

        /// <summary>
        /// Url du service
        /// </summary>
        public string Url
        {
            get { return url; }
        }

        /// <summary>
        /// Validator associé à la méthode
        /// Si null pas de validator
        /// </summary>
        public IServiceValidator Validator
        {
            get { return validator; }
        }

        /// <summary>
        /// Methode d'envoi des informations du service
        /// </summary>
        public ModeSendValue Mode
        {
            get { return mode; }
        }

        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="nameMethod"></param>
        /// <param name="url"></param>
        /// <param name="propertyInfos"></param>
        /// <param name="mode"></param>
        public WebMethodInfo(string nameMethod, string url, IServicePropertyInfos propertyInfos, ModeSendValue mode)
        {
            this.nameMethod = nameMethod;
            if (propertyInfos != null)
            {
                // No validator is looked up when there is no parameter description, so such
                // methods send their value unchecked.
                validator = ServiceValidatorHelper.GetServiceValidator(propertyInfos.TypeOfValue);
            }
            this.url = url;
            this.propertyInfos = propertyInfos;
            this.mode = mode;
        }

        /// <summary>
        /// Format de retour d'un service
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="owner"></param>
        /// <param name="nameMethod"></param>
        /// <param name="identity"></param>
        /// <param name="value"></param>
        /// <returns></returns>
        internal T CallMethodService<T>(BaseProxyApplicationService owner, string nameMethod, IWSIdentity identity,
                                          object value) where T : ResultService
        {
            // At most one of the two arrays is filled; both stay null when value is null, and then
            // neither the mode nor the validator is checked.
            object[] myFormParm = null;
            object[] myQueryParm = null;

            if (value != null)
            {


                switch (mode)
                {
                    case ModeSendValue.Query:
                        myQueryParm = new[] {value};
                        myFormParm = null;
                        break;
                    case ModeSendValue.Form:
                        myFormParm = new[] {value};
                        myQueryParm = null;
                        break;
                    default:
                        // Any mode other than Query or Form is rejected, but only when a value is
                        // given.
                        throw new OxTechnicalException();
                }

                // Validation runs after the value is placed, so an invalid value returns before
                // any network call.
                if (validator != null && validator.CanValidate(propertyInfos))
                {
                    IResult chkAllArgs = validator.Validate(propertyInfos, value);
                    if (chkAllArgs.IsError)
                    {
                        // T must have a public parameterless constructor or this throws at
                        // runtime, since the generic constraint does not require one.
                        T result = Activator.CreateInstance<T>(); // car à ce niveau impossible de redefinir le contructeur de T
                        result.SetResult(chkAllArgs);
                        return result;
                    }
                }
            }

            // Appel du service
            return InnerURLServices.CallMethodService<T>(owner, nameMethod, identity, myFormParm, myQueryParm, this);
        }
    }

    /// <summary>
    /// Représente les informations, du paramètre.
    /// </summary>
    /// <typeparam name="T"></typeparam>
    internal sealed class WebPropertyInfos<T> : IServicePropertyInfos, WebPropertyInfos
    {
        /// <summary>
        /// Nom de la propriété
        /// </summary>
        private string name;

        /// <summary>
        /// Describes a single service parameter of type T; its name comes from T's XmlRoot element
        /// name.
        /// </summary>
        private Type typeOfValue = typeof (T);

        private T defaultValue;

        private ServicePropertyOptions options;

        public string Name
        {
            get { return name; }
        }

        /// <summary>
        /// Type de la propriété
        /// </summary>
        public Type TypeOfValue
        {
            get { return typeOfValue; }

        }

        /// <summary>
        /// Valeur par defaut
        /// Null si none
        /// </summary>
        public object DefaultValue
        {
            get { return defaultValue; }
        }

        /// <summary>
        /// Options du paramètre
        /// </summary>
        public ServicePropertyOptions Options
        {
            get { return options; }
        }

        /// <summary>
        /// Constructeur par défaut, Required set to true
        /// </summary>
        public WebPropertyInfos()
            : this(default(T), ServicePropertyOptions.IsRequired, ModeSendValue.Form)
        {
        }

        /// <summary>
        /// The mode argument is accepted but not stored.
        /// </summary>
        public WebPropertyInfos(T defaultValue, ServicePropertyOptions options, ModeSendValue mode)
        {
            this.defaultValue = defaultValue;
            this.options = options;
            //-- Recup nom de la web proprerty
            name = SerializationUtils.GetXmlRootAttribute(typeOfValue).ElementName;
        }


        #region IServicePropertyInfos Members

        public string IdentifName
        {
            get { return name; }
        }

        public string FieldName
        {
            get { return name; }
        }

        public int Order
        {
            // Always 0: there is only one parameter per method, so no ordering is needed.
            get { return 0; }
        }

        #endregion
    }
}
