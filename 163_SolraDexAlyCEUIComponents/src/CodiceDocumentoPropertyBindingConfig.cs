/*
 * Configures a one-way binding of BRIRENEXVariante.CodiceDocumentoProperty as a string at the
 * given path, through BasePropertyWithRuleBindingConfig.
 */
using System.Diagnostics.CodeAnalysis;
using System.Windows.Data;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Annotations;
using SolraDex.AlyCE.Common;

namespace SolraDex.AlyCE.UI.Components
{
    /// <summary>
    /// The <see cref="System.ComponentModel.PropertyDescriptor"/>
    /// bind configuration object.
    /// </summary>
    [SuppressMessage("Microsoft.Maintainability", "CA1506:AvoidExcessiveClassCoupling")]
    public class CodiceDocumentoPropertyBindingConfig : BasePropertyWithRuleBindingConfig
    {
        #region Ctor

        /// <summary>
        /// With OneWay, source changes reach the target, but edits in the target are not written
        /// back.
        /// </summary>
        public CodiceDocumentoPropertyBindingConfig(string bindingPath)
            : base(BRIRENEXVariante.CodiceDocumentoProperty, bindingPath, BindingMode.OneWay, typeof(string))
        {

        }

        #endregion
    }
}
