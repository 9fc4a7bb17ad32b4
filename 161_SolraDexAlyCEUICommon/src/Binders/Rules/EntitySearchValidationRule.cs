/*
 * Search-based entity rule whose converter comes from a delegate given at construction. The
 * delegate is called each time the base rule asks for a converter, and a null delegate is
 * rejected.
 */
using System;
using SolraDex.AlyCE.UI.Common.Binders.Converters;

namespace SolraDex.AlyCE.UI.Common.Binders.Rules
{
    public class EntitySearchValidationRule : BaseEntitySearchValidationRule
    {
        private readonly Func<IEntitySearchConverter> _factory;

        public EntitySearchValidationRule(Func<IEntitySearchConverter> factory)
        {
            if (factory == null)
                throw new ArgumentNullException("factory");

            _factory = factory;
        }

        protected override IEntitySearchConverter CreateConverter()
        {
            // Returns whatever the factory produces on this call.
            return _factory();
        }
    }
}
