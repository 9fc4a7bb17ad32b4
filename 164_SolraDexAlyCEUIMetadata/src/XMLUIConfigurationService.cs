using System;
using SolraDex.AlyCE.UI.Common.Components;

namespace SolraDex.AlyCE.UI.Metadata
{
    /// <summary>
    /// Configures UI with XML definition
    /// </summary>
    public class XMLUIConfigurationService : BaseUIConfigurationService
    {
        private readonly string _xmlDef;

        /// <summary>
        /// Configures UI with XML definition
        /// </summary>
        public XMLUIConfigurationService(BaseForm owner, string xmlDef) : base(owner)
        {
            // Both null and empty definitions are rejected here, so _xmlDef is never null or empty
            // when CreateFormDescriptor runs; empty input still surfaces as ArgumentNullException.
            if (String.IsNullOrEmpty(xmlDef))
                throw new ArgumentNullException(nameof(xmlDef));

            _xmlDef = xmlDef;
        }

        /// <inheritdoc />
        protected override Common.Descriptors.Base.IFormDescriptor CreateFormDescriptor()
        {
            // A new XMLFormDescriptor is built from the stored definition on every call.
            return new XMLFormDescriptor(_xmlDef);
        }
    }
}
