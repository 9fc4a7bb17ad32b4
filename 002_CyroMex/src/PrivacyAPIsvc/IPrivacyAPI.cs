namespace CyroMex.PrivacyAPIsvc {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(ConfigurationName="PrivacyAPIsvc.IPrivacyAPI")]
    internal interface IPrivacyAPI {
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IPrivacyAPI/GetConsulenti", ReplyAction="http://tempuri.org/IPrivacyAPI/GetConsulentiResponse")]
        CyroMex.PrivacyAPIsvc.XMLConsulenteResponse GetConsulenti(CyroMex.PrivacyAPIsvc.XMLConsulenteRequest request);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IPrivacyAPI/GetConsulenti", ReplyAction="http://tempuri.org/IPrivacyAPI/GetConsulentiResponse")]
        System.IAsyncResult BeginGetConsulenti(CyroMex.PrivacyAPIsvc.XMLConsulenteRequest request, System.AsyncCallback callback, object asyncState);
        
        CyroMex.PrivacyAPIsvc.XMLConsulenteResponse EndGetConsulenti(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IPrivacyAPI/GetSkills", ReplyAction="http://tempuri.org/IPrivacyAPI/GetSkillsResponse")]
        CyroMex.PrivacyAPIsvc.XMLConsulenteSkill GetSkills();
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IPrivacyAPI/GetSkills", ReplyAction="http://tempuri.org/IPrivacyAPI/GetSkillsResponse")]
        System.IAsyncResult BeginGetSkills(System.AsyncCallback callback, object asyncState);
        
        CyroMex.PrivacyAPIsvc.XMLConsulenteSkill EndGetSkills(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IPrivacyAPI/CategorieAnagraficaGet", ReplyAction="http://tempuri.org/IPrivacyAPI/CategorieAnagraficaGetResponse")]
        CyroMex.PrivacyAPIsvc.XMLCategorieAnagraficaGetResponse CategorieAnagraficaGet(CyroMex.PrivacyAPIsvc.XMLCategorieAnagraficaGetRequest request);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IPrivacyAPI/CategorieAnagraficaGet", ReplyAction="http://tempuri.org/IPrivacyAPI/CategorieAnagraficaGetResponse")]
        System.IAsyncResult BeginCategorieAnagraficaGet(CyroMex.PrivacyAPIsvc.XMLCategorieAnagraficaGetRequest request, System.AsyncCallback callback, object asyncState);
        
        CyroMex.PrivacyAPIsvc.XMLCategorieAnagraficaGetResponse EndCategorieAnagraficaGet(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IPrivacyAPI/TrattamentiGet", ReplyAction="http://tempuri.org/IPrivacyAPI/TrattamentiGetResponse")]
        CyroMex.PrivacyAPIsvc.XMLTrattamentiGetResponse TrattamentiGet(CyroMex.PrivacyAPIsvc.XMLTrattamentiGetRequest request);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IPrivacyAPI/TrattamentiGet", ReplyAction="http://tempuri.org/IPrivacyAPI/TrattamentiGetResponse")]
        System.IAsyncResult BeginTrattamentiGet(CyroMex.PrivacyAPIsvc.XMLTrattamentiGetRequest request, System.AsyncCallback callback, object asyncState);
        
        CyroMex.PrivacyAPIsvc.XMLTrattamentiGetResponse EndTrattamentiGet(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IPrivacyAPI/AnagraficheUpload", ReplyAction="http://tempuri.org/IPrivacyAPI/AnagraficheUploadResponse")]
        CyroMex.PrivacyAPIsvc.XMLAnagraficheUploadResponse AnagraficheUpload(CyroMex.PrivacyAPIsvc.XMLAnagraficheUploadRequest request);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IPrivacyAPI/AnagraficheUpload", ReplyAction="http://tempuri.org/IPrivacyAPI/AnagraficheUploadResponse")]
        System.IAsyncResult BeginAnagraficheUpload(CyroMex.PrivacyAPIsvc.XMLAnagraficheUploadRequest request, System.AsyncCallback callback, object asyncState);
        
        CyroMex.PrivacyAPIsvc.XMLAnagraficheUploadResponse EndAnagraficheUpload(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/IPrivacyAPI/CategorieAnagraficaUpload", ReplyAction="http://tempuri.org/IPrivacyAPI/CategorieAnagraficaUploadResponse")]
        CyroMex.PrivacyAPIsvc.XMLCategorieAnagraficaUploadResponse CategorieAnagraficaUpload(CyroMex.PrivacyAPIsvc.XMLCategorieAnagraficaUploadRequest request);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://tempuri.org/IPrivacyAPI/CategorieAnagraficaUpload", ReplyAction="http://tempuri.org/IPrivacyAPI/CategorieAnagraficaUploadResponse")]
        System.IAsyncResult BeginCategorieAnagraficaUpload(CyroMex.PrivacyAPIsvc.XMLCategorieAnagraficaUploadRequest request, System.AsyncCallback callback, object asyncState);
        
        CyroMex.PrivacyAPIsvc.XMLCategorieAnagraficaUploadResponse EndCategorieAnagraficaUpload(System.IAsyncResult result);
    }
}
