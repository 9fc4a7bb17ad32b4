/*
 * Validates a license in two steps through LicenseHelper: first the license number, then the
 * activation key, stopping at the first step that fails. The result is written into the same
 * object's IsValid property by reflection, and that same object is returned, so callers read the
 * result from IsValid. Each failed step is logged as a warning when warnings are enabled.
 */
using System;
using System.Reflection;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Common.Diagnostics;

namespace SolraDex.AlyCE.Common.Authentication
{
    /// <summary>
    /// LicenseVerifier di default che applica la logica esistente.
    /// </summary>
    public class DefaultLicenseVerifier : ILicenseVerifier
    {
        #region ILicenseVerifier Members
        /// <summary>
        /// Validates a specified license information, throw <see cref="BadLicenseException"/> on failure. 
        /// </summary>
        /// <param name="licenseInfo">The license information.</param>
        /// <returns>The validated <see cref="ILicenseInfo"/>.</returns>
        public ILicenseInfo ValidateLicense(ILicenseInfo licenseInfo)
        {
            ILogManager logManager = CommonLogManager.FrameworkInstance;
            // The property is looked up on the runtime type, so it works for any class
            // implementing the interface; if that type has no IsValid property this is null and
            // the SetValue calls below throw.
            PropertyInfo isValidPropertyInfo = licenseInfo.GetType().GetProperty("IsValid");
            if (!LicenseHelper.VerificaNumLicenza(licenseInfo))
            {
                if (logManager.IsWarnEnabled())
                    logManager.Warn("'VerificaNumLicenza' failed for license '{0}'", licenseInfo);
                // Convert.ChangeType turns the bool into the property's declared type before it is
                // assigned.
                isValidPropertyInfo.SetValue(licenseInfo, Convert.ChangeType(false, isValidPropertyInfo.PropertyType), null);
                return licenseInfo;
            }
            if (!LicenseHelper.ValidaKeyAttivazione(licenseInfo))
            {
                if (logManager.IsWarnEnabled())
                    logManager.Warn("'ValidaKeyAttivazione' failed for license '{0}'", licenseInfo);
                isValidPropertyInfo.SetValue(licenseInfo, Convert.ChangeType(false, isValidPropertyInfo.PropertyType), null);
                return licenseInfo;
            }
            // Reached only when both checks have passed.
            isValidPropertyInfo.SetValue(licenseInfo, Convert.ChangeType(true, isValidPropertyInfo.PropertyType), null);
            return licenseInfo;
        }
        #endregion
    }
}
