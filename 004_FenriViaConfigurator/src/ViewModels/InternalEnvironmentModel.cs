/*
 * Presents one repository environment as a selectable row. Name and description come from the
 * wrapped IEnvironmentModel, while selection, application user and company code live in the
 * handler's EnvironmentConfigurations list and are found by matching the environment name ignoring
 * case. Nothing is cached, and every getter searches the list again. Setters change the matching
 * entry and raise notifications for the properties that derive from it.
 */
using System;
 using System.Linq;
 using FenriVia.Configurator.Models;
 using SolraDex.AlyCE.IO.Environments;

namespace FenriVia.Configurator.ViewModels
{
    public class InternalEnvironmentModel : BaseModel
    {
        private readonly IEnvironmentModel _model;
        private readonly ICanHandleSelectedEnvironment _handler;

        public InternalEnvironmentModel(IEnvironmentModel model, ICanHandleSelectedEnvironment handler)
        {
            if (model == null)
                throw new ArgumentNullException("model");
            if (handler == null)
                throw new ArgumentNullException("handler");

            _model = model;
            _handler = handler;
        }

        /// <summary>
        /// Key used for every lookup in the handler's list and passed to AddSelection and
        /// RemoveSelection.
        /// </summary>
        public string Environment { get { return _model.Scope; } }

        public string Description { get { return _model.Description; } }

        public string ApplicationUser
        {
            get
            {
                var configs = _handler.EnvironmentConfigurations;
                if (configs == null || !configs.Any())
                    return null;

                // Throws if the list holds two entries for this environment; an environment that
                // is not selected reads as null.
                var config = configs.SingleOrDefault(x => string.Equals(x.Environment, Environment, StringComparison.InvariantCultureIgnoreCase));
                if (config == null)
                    return null;

                return config.ApplicationUser;
            }
            set
            {
                var configs = _handler.EnvironmentConfigurations;
                // Setting a value on an environment that is not selected changes nothing and
                // raises no notification, so Allowed must be set to true first.
                if (configs == null || !configs.Any())
                    return;

                var config = configs.SingleOrDefault(x => string.Equals(x.Environment, Environment, StringComparison.InvariantCultureIgnoreCase));
                if (config == null)
                    return;

                config.ApplicationUser = value;
                OnPropertyChanged("ApplicationUser", true);
                OnPropertyChanged("IsApplicationUserNotSpecified", true);
            }
        }

        public bool IsApplicationUserNotSpecified
        {
            get
            {
                // True only for a selected environment with an empty user; an environment that is
                // not selected is never flagged.
                return Allowed && String.IsNullOrEmpty(ApplicationUser);
            }
        }

        public string CompanyCode
        {
            get
            {
                var configs = _handler.EnvironmentConfigurations;
                if (configs == null || !configs.Any())
                    return null;

                var config = configs.SingleOrDefault(x => string.Equals(x.Environment, Environment, StringComparison.InvariantCultureIgnoreCase));
                if (config == null)
                    return null;

                return config.CompanyCode;
            }
            set
            {
                var configs = _handler.EnvironmentConfigurations;
                if (configs == null || !configs.Any())
                    return;

                var config = configs.SingleOrDefault(x => string.Equals(x.Environment, Environment, StringComparison.InvariantCultureIgnoreCase));
                if (config == null)
                    return;

                config.CompanyCode = value;
                OnPropertyChanged("CompanyCode", true);
                OnPropertyChanged("IsCompanyCodeNotSpecified", true);
            }
        }

        public bool IsCompanyCodeNotSpecified
        {
            get
            {
                // Same rule as IsApplicationUserNotSpecified, applied to CompanyCode.
                return Allowed && String.IsNullOrEmpty(CompanyCode);
            }
        }

        public bool Allowed
        {
            get
            {
                var configs = _handler.EnvironmentConfigurations;
                if (configs == null || !configs.Any())
                    return false;

                return configs.Any(x => string.Equals(x.Environment, Environment, StringComparison.InvariantCultureIgnoreCase));
            }

            // True adds an entry through the handler and false removes it; the handler ignores a
            // duplicate add or a missing remove. Deselecting discards the entry, so selecting
            // again starts with an empty user and company code, which is why all five dependent
            // properties are notified.
            set
            {
                if (value)
                    _handler.AddSelection(Environment);
                else
                    _handler.RemoveSelection(Environment);

                OnPropertyChanged("Allowed", true);
                OnPropertyChanged("ApplicationUser", true);
                OnPropertyChanged("CompanyCode", true);
                OnPropertyChanged("IsApplicationUserNotSpecified", true);
                OnPropertyChanged("IsCompanyCodeNotSpecified", true);
            }
        }
    } //end class
} //end namespace
