/*
 * Key-based entity rule whose converter comes from a delegate given at construction.
 * BaseEntityValueValidationRule calls it once per validation, and a null delegate is rejected.
 */
using System;
using SolraDex.AlyCE.UI.Common.Binders.Converters;

namespace SolraDex.AlyCE.UI.Common.Binders.Rules
{
    public class EntityValueValidationRule : BaseEntityValueValidationRule
    {
        private readonly Func<IEntityValueConverter> _factory;

        public EntityValueValidationRule(Func<IEntityValueConverter> factory)
        {
            if (factory == null)
                throw new ArgumentNullException("factory");

            _factory = factory;
        }

        protected override IEntityValueConverter CreateConverter()
        {
            // Called once per Validate, so the factory decides whether converters are shared.
            return _factory();
        }
    }
}
