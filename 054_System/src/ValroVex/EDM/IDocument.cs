// Hand-written WCF contract of the ArchiviaWS document service (the generated proxy code was
// missing): the service contract and enums that DocumentClient and CGCLS_ARCHPLUSWS use.
using System.ServiceModel;
using System.Runtime.Serialization;
using System.Threading.Tasks;

namespace ValroVex.EDM
{
    [ServiceContract(Namespace = "http://solradex.com/ArchiviaWS/V1", ConfigurationName = "ValroVex.EDM.IDocument")]
    public interface IDocument
    {
        [OperationContract]
        DownloadResponse Download(DownloadRequest request);

        [OperationContract(Action = "http://solradex.com/ArchiviaWS/V1/IDocument/Download", ReplyAction = "http://solradex.com/ArchiviaWS/V1/IDocument/DownloadResponse")]
        Task<DownloadResponse> DownloadAsync(DownloadRequest request);

        [OperationContract]
        DocumentUploadSpoolResponse UploadPN(FileItemData request);

        [OperationContract(Action = "http://solradex.com/ArchiviaWS/V1/IDocument/UploadPN", ReplyAction = "http://solradex.com/ArchiviaWS/V1/IDocument/UploadPNResponse")]
        Task<DocumentUploadSpoolResponse> UploadPNAsync(FileItemData request);

        [OperationContract]
        DocumentUploadSpoolResponse UploadSpool(DocumentUploadSpoolRequest request);

        [OperationContract(Action = "http://solradex.com/ArchiviaWS/V1/IDocument/UploadSpool", ReplyAction = "http://solradex.com/ArchiviaWS/V1/IDocument/UploadSpoolResponse")]
        Task<DocumentUploadSpoolResponse> UploadSpoolAsync(DocumentUploadSpoolRequest request);
    }

    [DataContract(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public enum ArchivioGetFile
    {
        [EnumMember] File = 0,
    }

    [DataContract(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public enum ArchivioFileType
    {
        [EnumMember] Main = 0,
    }
}
