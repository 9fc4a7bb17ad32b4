// The COM interfaces of CLSHM_CCT (ProgId FWBO_CCT.CLSHM_CCT) that the class names and that are
// missing here: its default interface with the public members of the class, the source interface of
// its events (one method per event, with the signatures of the event delegates), and SignerInfo, the
// signer's data that GetSignerInfo fills for the caller.
using System.Runtime.InteropServices;

namespace OBRILOR
{
    [ComVisible(true)]
    [Guid("103301ac-05c7-4a62-ade8-a589601c0ed0")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface ICLSHM_CCT
    {
        int AppIdTipo { get; }

        string ConnectionStringNET { get; set; }

        string DefaultPath { get; set; }

        bool Initialized { get; }

        bool Login();

        bool GetSignerInfo(string companyCode, ref SignerInfo signerInfo);

        bool GetPubblication(string IdPdI, ref string DownloadedFilePath, bool DownloadFile = true);

        bool Pubblica(object oConfigurazione, string CompanyCode, string fPath, string[] NomiMetadati, object[] ValoriMetadati, object DataIni, object DataFin, string AnnoFisc, string Titolo);

        bool Importa(string[] IdPdI);
    }

    [ComVisible(true)]
    [Guid("48bf87c4-4e5b-4ee0-852d-258db5af5dc0")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface ICLSHM_CCT_Events
    {
        [DispId(1)]
        void BeforePubblica(int ADocID);

        [DispId(2)]
        void ChangeFormCaption(string pForm, string pCaption);

        [DispId(3)]
        void ErroreCCT(string Message, int code);

        [DispId(4)]
        void Firma(int pDocid);

        [DispId(5)]
        void GetDocumentoArchiviato(int pDocId);

        [DispId(6)]
        void ImportazioneEseguita(int ADocId);

        [DispId(7)]
        void PubblicazioneTerminata();
    }

    /// <summary>The signer of a company (fiscal code and PIN of the remote signature) and the transmitter id.</summary>
    [ComVisible(true)]
    public struct SignerInfo
    {
        public string FiscalCode;
        public string Pin;
        public string TransmitterId;
    }
}
