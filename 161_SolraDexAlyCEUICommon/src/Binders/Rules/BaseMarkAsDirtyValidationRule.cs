/*
 * Base for rules that can flag their control as dirty. After such a rule fails, Validator calls
 * MarkAsDirty with the validated object, and a null or non-supporting control is ignored.
 */
using System.Windows.Controls;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using FrameworkServices = SolraDex.AlyCE.Services.FrameworkServices;

namespace SolraDex.AlyCE.UI.Common.Binders.Rules
{
    public abstract class BaseMarkAsDirtyValidationRule : ValidationRule, IMarkAsDirtyValidationRule
    {
        protected static readonly ILogManager Logger = FrameworkServices.Logger;

        public void MarkAsDirty(ISupportsMarkAsDirty control)
        {
            if (control == null)
                return;

            control.SetDirty();
        }
    }
}
