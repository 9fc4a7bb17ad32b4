namespace ValroVex.EDM {
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class DocumentClient : System.ServiceModel.ClientBase<ValroVex.EDM.IDocument>, ValroVex.EDM.IDocument {
        
        public DocumentClient() {
        }
        
        public DocumentClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public DocumentClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public DocumentClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public DocumentClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        ValroVex.EDM.DownloadResponse ValroVex.EDM.IDocument.Download(ValroVex.EDM.DownloadRequest request) {
            return base.Channel.Download(request);
        }
        
        public string Download(ValroVex.EDM.ArchivioGetFile FileIndex, ValroVex.EDM.ArchivioFileType FileType, string SID, int SysRecord, string SysSeriale, string Token, out long FileSize, out string SHA1, out System.IO.Stream FileContent) {
            ValroVex.EDM.DownloadRequest inValue = new ValroVex.EDM.DownloadRequest();
            inValue.FileIndex = FileIndex;
            inValue.FileType = FileType;
            inValue.SID = SID;
            inValue.SysRecord = SysRecord;
            inValue.SysSeriale = SysSeriale;
            inValue.Token = Token;
            ValroVex.EDM.DownloadResponse retVal = ((ValroVex.EDM.IDocument)(this)).Download(inValue);
            FileSize = retVal.FileSize;
            SHA1 = retVal.SHA1;
            FileContent = retVal.FileContent;
            return retVal.FileName;
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.Threading.Tasks.Task<ValroVex.EDM.DownloadResponse> ValroVex.EDM.IDocument.DownloadAsync(ValroVex.EDM.DownloadRequest request) {
            return base.Channel.DownloadAsync(request);
        }
        
        public System.Threading.Tasks.Task<ValroVex.EDM.DownloadResponse> DownloadAsync(ValroVex.EDM.ArchivioGetFile FileIndex, ValroVex.EDM.ArchivioFileType FileType, string SID, int SysRecord, string SysSeriale, string Token) {
            ValroVex.EDM.DownloadRequest inValue = new ValroVex.EDM.DownloadRequest();
            inValue.FileIndex = FileIndex;
            inValue.FileType = FileType;
            inValue.SID = SID;
            inValue.SysRecord = SysRecord;
            inValue.SysSeriale = SysSeriale;
            inValue.Token = Token;
            return ((ValroVex.EDM.IDocument)(this)).DownloadAsync(inValue);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        ValroVex.EDM.DocumentUploadSpoolResponse ValroVex.EDM.IDocument.UploadPN(ValroVex.EDM.FileItemData request) {
            return base.Channel.UploadPN(request);
        }
        
        public bool UploadPN(string FileName, long FileSize, string SHA1, string SID, string Token, System.IO.Stream FileContent, out string Error) {
            ValroVex.EDM.FileItemData inValue = new ValroVex.EDM.FileItemData();
            inValue.FileName = FileName;
            inValue.FileSize = FileSize;
            inValue.SHA1 = SHA1;
            inValue.SID = SID;
            inValue.Token = Token;
            inValue.FileContent = FileContent;
            ValroVex.EDM.DocumentUploadSpoolResponse retVal = ((ValroVex.EDM.IDocument)(this)).UploadPN(inValue);
            Error = retVal.Error;
            return retVal.Success;
        }
        
        public System.Threading.Tasks.Task<ValroVex.EDM.DocumentUploadSpoolResponse> UploadPNAsync(ValroVex.EDM.FileItemData request) {
            return base.Channel.UploadPNAsync(request);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        ValroVex.EDM.DocumentUploadSpoolResponse ValroVex.EDM.IDocument.UploadSpool(ValroVex.EDM.DocumentUploadSpoolRequest request) {
            return base.Channel.UploadSpool(request);
        }
        
        public bool UploadSpool(string DataFileContent, string DataFileName, string FileName, long FileSize, string SHA1, string SID, string Token, System.IO.Stream FileContent, out string Error) {
            ValroVex.EDM.DocumentUploadSpoolRequest inValue = new ValroVex.EDM.DocumentUploadSpoolRequest();
            inValue.DataFileContent = DataFileContent;
            inValue.DataFileName = DataFileName;
            inValue.FileName = FileName;
            inValue.FileSize = FileSize;
            inValue.SHA1 = SHA1;
            inValue.SID = SID;
            inValue.Token = Token;
            inValue.FileContent = FileContent;
            ValroVex.EDM.DocumentUploadSpoolResponse retVal = ((ValroVex.EDM.IDocument)(this)).UploadSpool(inValue);
            Error = retVal.Error;
            return retVal.Success;
        }
        
        public System.Threading.Tasks.Task<ValroVex.EDM.DocumentUploadSpoolResponse> UploadSpoolAsync(ValroVex.EDM.DocumentUploadSpoolRequest request) {
            return base.Channel.UploadSpoolAsync(request);
        }
    }
}
