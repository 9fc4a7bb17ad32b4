using System.Runtime.InteropServices;

// The coclass interfaces of the VB6 type libraries FWBO_LibSrv and CALNELIN_ANAGDITTA that the service
// bus uses (missing beside their _CLSFW_* interfaces): each coclass interface carries its default
// interface; the global object's CallInterface and ActiveInterface are set through their ByRef
// setters, and the company's code is read through get_CodDitta.
namespace FWBO_LibSrv
{
    [ComImport]
    [Guid("46DAE607-E235-43B8-8FC9-35A2A14B9D86")]
    public interface CLSFW_ServiceBus : _CLSFW_ServiceBus
    {
    }

    [ComImport]
    [Guid("4F854AD1-072B-40DE-84E6-7E027F4D84FF")]
    public interface CLSFW_SBSession : _CLSFW_SBSession
    {
    }

    [ComImport]
    [Guid("1AD4C059-79FF-45A0-BB63-B8F5C61A4009")]
    public interface CLSFW_Global : _CLSFW_Global
    {
        [DispId(1745027072)]
        void set_CallInterface([In, Out, MarshalAs(UnmanagedType.Interface)] ref Cinterface value);

        [DispId(1745027073)]
        void set_ActiveInterface([In, Out, MarshalAs(UnmanagedType.Interface)] ref Cinterface value);
    }

    /// <summary>The connection of the global object: OLE DB and SqlClient connection strings.</summary>
    public interface CLSFW_LibConnect
    {
        string GetExtendedProperties { get; }

        string GetExtendedPropertiesNET { get; }
    }

    /// <summary>The interface of a program started by the service bus.</summary>
    public interface Cinterface
    {
        bool IsActive { get; set; }

        bool IsCalled { get; set; }
    }
}

namespace CALNELIN_ANAGDITTA
{
    /// <summary>The current company of the global object.</summary>
    public interface CLSCO_DITTABASE
    {
        int get_CodDitta();
    }
}
