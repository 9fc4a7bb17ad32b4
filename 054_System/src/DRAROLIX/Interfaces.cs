// COM interfaces of the DRAROLIX classes (missing from the sources): the members the classes expose.
using System;
using System.Runtime.InteropServices;

namespace DRAROLIX
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface _DownloadDocRequestDTO
    {
        string fileIndex { get; set; }
        string fileType { get; set; }
        string sid { get; set; }
        int sysRecord { get; set; }
        string sysSeriale { get; set; }
        string token { get; set; }
    }

    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface _DownloadDocResponseDTO
    {
        string error { get; set; }
        string fileName { get; set; }
    }

    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface _LoginAndDownloadRequestDTO
    {
        string username { get; set; }
        string password { get; set; }
        string dbSerial { get; set; }
        string fileDestPath { get; set; }
        int sysRecord { get; set; }
        string sysSeriale { get; set; }
        string endPointAuth { get; set; }
        string endPointDocs { get; set; }
    }

    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface _LoginAndDownloadResponseDTO
    {
        string error { get; set; }
        string fileName { get; set; }
    }

    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface _LoginResponseDTO
    {
        string error { get; set; }
        string token { get; set; }
        DateTime tokenExpireTime { get; set; }
    }

    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface _LoginRequestDTO
    {
        string dbSerial { get; set; }
        string digest { get; set; }
        string sid { get; set; }
        string userID { get; set; }
    }

    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface _CryptoInitResponseDTO
    {
        string error { get; set; }
        string ipAddress { get; set; }
        string publicKey { get; set; }
        string sid { get; set; }
    }

    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface _CryptoInitRequestDTO
    {
        int cryptoType { get; set; }
        string publicKey { get; set; }
    }

    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface _ICLS_ARCHPLUSWS
    {
        void CryptoInit(ref CryptoInitRequestDTO cryptoRequest, ref CryptoInitResponseDTO cryptoResponse);
        void Login(ref LoginRequestDTO loginRequest, ref LoginResponseDTO loginResponse);
        void DownloadDoc(ref DownloadDocRequestDTO downloadDocRequest, ref DownloadDocResponseDTO downloadDocResponse);
        void LoginAndDownload(ref LoginAndDownloadRequestDTO loginAndDownloadRequest, ref LoginAndDownloadResponseDTO loginAndDownloadResponse);
        string Username { get; set; }
        string Password { get; set; }
        string Ip { get; set; }
        string FileDestPath { get; set; }
        string EndPointAuth { get; set; }
        string EndPointDocs { get; set; }
    }
}
