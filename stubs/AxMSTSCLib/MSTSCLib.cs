// Stand-in for the MSTSCLib interop interfaces of the RDP ActiveX control (see AxMsRdpClient.cs):
// the settings objects and the non-scriptable interface, with the members called in this tree.
namespace MSTSCLib
{
    public interface IMsRdpClientAdvancedSettings5
    {
        int RDPPort { get; set; }
        string ClearTextPassword { set; }
        bool SmartSizing { get; set; }
        bool RedirectDrives { get; set; }
        bool RedirectPrinters { get; set; }
        bool RedirectPorts { get; set; }
        bool RedirectSmartCards { get; set; }
        bool RedirectClipboard { get; set; }
    }

    public interface IMsRdpClientAdvancedSettings6 : IMsRdpClientAdvancedSettings5
    {
    }

    public interface IMsTscSecuredSettings
    {
        /// <summary>Program started in the remote session instead of the desktop.</summary>
        string StartProgram { get; set; }
    }

    public interface IMsRdpClientNonScriptable3
    {
        bool EnableCredSspSupport { get; set; }
        bool NegotiateSecurityLayer { get; set; }
    }
}
