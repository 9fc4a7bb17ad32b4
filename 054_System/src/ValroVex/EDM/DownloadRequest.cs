using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.ServiceModel;
using System.Xml.Serialization;
using ArchiviaWS.V1;
using ValroVex.EDM;

namespace ValroVex.EDM;

[DebuggerStepThroughAttribute()]
[GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
[MessageContractAttribute(WrapperName = "DownloadRequest", WrapperNamespace = "http://solradex.com/ArchiviaWS/V1", IsWrapped = true)]
public class DownloadRequest
{
    [MessageBodyMemberAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1", Order = 0)]
    public ArchivioGetFile FileIndex;

    [MessageBodyMemberAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1", Order = 1)]
    public ArchivioFileType FileType;

    [MessageBodyMemberAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1", Order = 2)]
    public string SID;

    [MessageBodyMemberAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1", Order = 3)]
    public int SysRecord;

    [MessageBodyMemberAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1", Order = 4)]
    public string SysSeriale;

    [MessageBodyMemberAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1", Order = 5)]
    public string Token;

    public DownloadRequest()
    {
    }

    public DownloadRequest(ArchivioGetFile FileIndex, ArchivioFileType FileType, string SID, int SysRecord, string SysSeriale, string Token)
    {
        this.FileIndex = FileIndex;
        this.FileType = FileType;
        this.SID = SID;
        this.SysRecord = SysRecord;
        this.SysSeriale = SysSeriale;
        this.Token = Token;
    }
}

[DebuggerStepThroughAttribute()]
[GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
[EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
[MessageContractAttribute(WrapperName = "DownloadResponse", WrapperNamespace = "http://solradex.com/ArchiviaWS/V1", IsWrapped = true)]
public class DownloadResponse
{
    [MessageBodyMemberAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1", Order = 0)]
    public Stream FileContent;

    [MessageHeaderAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public string FileName;

    [MessageHeaderAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public long FileSize;

    [MessageHeaderAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public string SHA1;

    public DownloadResponse()
    {
    }

    public DownloadResponse(string FileName, long FileSize, string SHA1, Stream FileContent)
    {
        this.FileName = FileName;
        this.FileSize = FileSize;
        this.SHA1 = SHA1;
        this.FileContent = FileContent;
    }
}

[DebuggerStepThroughAttribute()]
[GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
[MessageContractAttribute(WrapperName = "FileItemData", WrapperNamespace = "http://solradex.com/ArchiviaWS/V1", IsWrapped = true)]
public class FileItemData
{
    [MessageBodyMemberAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1", Order = 0)]
    public Stream FileContent;

    [MessageHeaderAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public string FileName;

    [MessageHeaderAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public long FileSize;

    [MessageHeaderAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public string SHA1;

    [MessageHeaderAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public string SID;

    [MessageHeaderAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public string Token;

    public FileItemData()
    {
    }

    public FileItemData(string FileName, long FileSize, string SHA1, string SID, string Token, Stream FileContent)
    {
        this.FileName = FileName;
        this.FileSize = FileSize;
        this.SHA1 = SHA1;
        this.SID = SID;
        this.Token = Token;
        this.FileContent = FileContent;
    }
}

[DebuggerStepThroughAttribute()]
[GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
[MessageContractAttribute(WrapperName = "DocumentUploadSpoolResponse", WrapperNamespace = "http://solradex.com/ArchiviaWS/V1", IsWrapped = true)]
public class DocumentUploadSpoolResponse
{
    [MessageBodyMemberAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1", Order = 0)]
    public bool Success;

    [MessageBodyMemberAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1", Order = 1)]
    public string Error;

    public DocumentUploadSpoolResponse()
    {
    }

    public DocumentUploadSpoolResponse(bool Success, string Error)
    {
        this.Success = Success;
        this.Error = Error;
    }
}

[DebuggerStepThroughAttribute()]
[GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
[MessageContractAttribute(WrapperName = "DocumentUploadSpoolRequest", WrapperNamespace = "http://solradex.com/ArchiviaWS/V1", IsWrapped = true)]
public class DocumentUploadSpoolRequest
{
    [MessageBodyMemberAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1", Order = 0)]
    public Stream FileContent;

    [MessageHeaderAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public string DataFileContent;

    [MessageHeaderAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public string DataFileName;

    [MessageHeaderAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public string FileName;

    [MessageHeaderAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public long FileSize;

    [MessageHeaderAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public string SHA1;

    [MessageHeaderAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public string SID;

    [MessageHeaderAttribute(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public string Token;

    public DocumentUploadSpoolRequest()
    {
    }

    public DocumentUploadSpoolRequest(string DataFileContent, string DataFileName, string FileName, long FileSize, string SHA1, string SID, string Token, Stream FileContent)
    {
        this.DataFileContent = DataFileContent;
        this.DataFileName = DataFileName;
        this.FileName = FileName;
        this.FileSize = FileSize;
        this.SHA1 = SHA1;
        this.SID = SID;
        this.Token = Token;
        this.FileContent = FileContent;
    }
}
