// Stand-in for Solradex.WcfLSLib (licence server library, not in the code base). The licence validation itself
// cannot be had: every validation is refused, on-line and off-line, in process or through the service.
using System;

namespace Solradex.WcfLSLib
{
    internal static class Refusal
    {
        internal const string Description = "Licence refused: the licence service is not available (stand-in).";

        internal static string XmlError(string what)
        {
            return string.Format("<error><code>LICENCE_REFUSED</code><operation>{0}</operation><description>{1}</description></error>",
                what, Description);
        }

        internal static ValidationResult OnLine(SenderInfo senderInfo, string xmlIn)
        {
            if (senderInfo == null)
                throw new ArgumentNullException("senderInfo");
            return new ValidationResult
            {
                TermSignatureStatus = SignatureStatus.Unknow,
                TermSignatureDescription = Description,
                xmlError = XmlError("ValidateLicence")
            };
        }

        internal static OffLineValidationResult OffLine(string portalXmlOut)
        {
            return new OffLineValidationResult { xmlError = XmlError("ValidateOfflineLicence") };
        }
    }

    /// <summary>In-process on-line validation: always refuses.</summary>
    public class OnLineLicenceValidator
    {
        public ValidationResult Validate(SenderInfo senderInfo, string xmlIn)
        {
            Singleton<Log4netAdapter>.Instance.Info("On-line validation refused for " + (senderInfo == null ? "" : senderInfo.CustomerName));
            return Refusal.OnLine(senderInfo, xmlIn);
        }
    }
}

namespace Solradex.WcfLSLib.LiballAdapter
{
    /// <summary>In-process off-line validation: always refuses.</summary>
    public class OffLineValidator
    {
        public OffLineValidationResult Validate(string portalXmlOut)
        {
            Singleton<Log4netAdapter>.Instance.Info("Off-line validation refused");
            return Refusal.OffLine(portalXmlOut);
        }
    }
}
