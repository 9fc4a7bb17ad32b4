// The COM interface of PELLATEC_FEPAWS (missing from the code base), written from the class's
// public members, in the form of _ICLS_CSCWS.
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[assembly: InternalsVisibleTo("Knos.Tests")]

namespace BRALAZA
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface _ICLS_FEPAWS
    {
        string Username { get; set; }

        string Password { get; set; }

        string ConfigXML { get; set; }

        void Login(ref string versioneservizio, ref string token, ref string error);

        void InvioFile(string PercorsoFileCompleto, string NomeFile, string Annotazioni, ref int IDFattura, ref string error);

        void InfoFattura(int IDFattura, ref string Stato, ref string NomeFileWS, ref string error, int DownloadFile, ref byte[] FileFirmato);

        void RecuperaDatiFileWS(string NomeFile, ref int IDFattura, ref string Stato, ref string NomeFileWS, ref string DataInvio, ref string error);

        void RecuperaAggiornamenti(DateTime DataUltimoAggiornamento, ref int[] ElencoFile, ref int NumFileModificati, ref string error);

        void LeggiMessaggiSDI(int IDFattura, string filePath, ref string error);

        void Terminate();
    }
}
