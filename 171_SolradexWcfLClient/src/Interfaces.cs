// Missing own interfaces and enum, written from the classes beside them: what COM callers see of each class
// (ClassInterfaceType.None, ComDefaultInterface).
using System;
using System.Runtime.InteropServices;

namespace Solradex.WcfLClient {
    // Stato della firma del termine di licenza (valori come Solradex.WcfLSLib.SignatureStatus)
    [ComVisible(true)]
    public enum SignatureStatus {
        Unknow = 0
    }

    [ComVisible(true), Guid("C3947057-9D83-4240-80A0-BE53205C9026"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IServiceEndpoint {
        string Host { get; set; }
        int Port { get; set; }
    }

    [ComVisible(true), Guid("F9090FDE-3B7C-48E5-8F5A-5C34685F5A9E"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDiscoveryResponse {
        int EndpointsCount { get; }
        ServiceEndpoint[] Endpoints { get; set; }
        string CurrentMachineName { get; set; }
        string ComunicationException { get; set; }
        bool HasComunicationException();
    }

    [ComVisible(true), Guid("FB936874-6F80-4867-9085-EBA9528DDCC3"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface ILicenceServiceDiscovery {
        DiscoveryResponse Discover();
    }

    [ComVisible(true), Guid("D805D8AC-0421-4CE1-89BB-B6CD8BE435EF"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface ISenderIdInfo {
        string ProductId { get; set; }
        string ProductPwd { get; set; }
        string AppInstanceUId { get; set; }
        string AppCurrentUserName { get; set; }
        string CustomerName { get; set; }
        string CustomerVatCode { get; set; }
    }

    [ComVisible(true), Guid("4EECDFBB-51A5-4E8C-832E-E9155EC6D922"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IOnLineResponse {
        string CompanyCode { get; set; }
        string ComunicationException { get; set; }
        bool HasComunicationException();
        string XmlOut { get; set; }
        string xmlError { get; set; }
        string PortalXmlIn { get; set; }
        SignatureStatus TermSignStatus { get; set; }
        string TermSignDescription { get; set; }
    }

    [ComVisible(true), Guid("A96B85C2-707C-4482-9FA7-3F14A907B65E"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IOnLineValidator {
        OnLineResponse Validate(SenderIdInfo senderIdInfo, string xmlIn, string serverAddress);
    }

    [ComVisible(true), Guid("5915A118-F26B-4C88-B02F-A8F1EC435B06"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IOffLineLineResponse {
        string ComunicationException { get; set; }
        bool HasComunicationException();
        string XmlOut { get; set; }
        string xmlError { get; set; }
    }

    [ComVisible(true), Guid("A673B188-D58A-4C14-BD01-18496D760BE4"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IOffLineValidator {
        OffLineResponse ValidateLicence(string portalXmlOut, string serverAddress);
    }

    [ComVisible(true), Guid("C2B39490-8264-4BDF-8614-56BC9F493490"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IServiceConnectionTest {
        string ConnectionError { get; set; }
        bool Ping(string serverAddress);
    }
}
