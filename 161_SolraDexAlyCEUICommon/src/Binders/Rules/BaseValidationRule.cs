/*
 * Base validation rule that only adds the shared framework logger.
 */
using System.Windows.Controls;
using SolraDex.AlyCE.Shared.Diagnostics;
using FrameworkServices = SolraDex.AlyCE.Services.FrameworkServices;

namespace SolraDex.AlyCE.UI.Common.Binders.Rules
{
    public abstract class BaseValidationRule : ValidationRule
    {
        protected static readonly ILogManager Logger = FrameworkServices.Logger;
    }
}
