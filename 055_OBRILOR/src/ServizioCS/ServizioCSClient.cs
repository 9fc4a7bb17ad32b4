namespace OBRILOR.ServizioCS {
    using System.ServiceModel;
    using System.CodeDom.Compiler;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    internal class ServizioCSClient : System.ServiceModel.ClientBase<IServizioCS>, IServizioCS {
        public ServizioCSClient() { }

        public ServizioCSClient(string endpointConfigurationName) :
                base(endpointConfigurationName) { }

        public ServizioCSClient(string endpointConfigurationName, string remoteAddress) :
                base(endpointConfigurationName, remoteAddress) { }

        public ServizioCSClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) :
                base(endpointConfigurationName, remoteAddress) { }

        public ServizioCSClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) :
                base(binding, remoteAddress) { }

        public GetPdIOutputDC GetPdI(UserIdentityInputDC UserIdentity, int IdPdI, bool DownloadFile) {return base.Channel.GetPdI(UserIdentity, IdPdI, DownloadFile);}

        public SearchPdIOutputDC SearchPdI(UserIdentityInputDC UserIdentity, SearchPdIInputDC SearchPdI1) {return base.Channel.SearchPdI(UserIdentity, SearchPdI1);}

        public GetTypedPdIOutputDC GetTypedPdI(UserIdentityInputDC UserIdentity, int IdPdI, bool DownloadFile) {return base.Channel.GetTypedPdI(UserIdentity, IdPdI, DownloadFile);}

        public GetTypedPdIOutputDC_v2 GetTypedPdI_v2(UserIdentityInputDC UserIdentity, string IdPdI, bool DownloadFile) {return base.Channel.GetTypedPdI_v2(UserIdentity, IdPdI, DownloadFile);}

        public SearchTypedPdIOutputDC SearchTypedPdI(UserIdentityInputDC UserIdentity, SearchPdIInputDC SearchPdI) {return base.Channel.SearchTypedPdI(UserIdentity, SearchPdI);}

        public SearchTypedPdIOutputDC_v2 SearchTypedPdI_v2(UserIdentityInputDC UserIdentity, SearchPdIInputDC SearchPdI) {return base.Channel.SearchTypedPdI_v2(UserIdentity, SearchPdI);}

        public RichiestaACCOutputDC RichiediAttestatoCorrettaConservazione(UserIdentityInputDC UserIdentity, RichiestaACCInputDC attestatoRichiesto) {return base.Channel.RichiediAttestatoCorrettaConservazione(UserIdentity, attestatoRichiesto);}

        public RichiestaACCOutputDC_v2 RichiediAttestatoCorrettaConservazione_v2(UserIdentityInputDC UserIdentity, RichiestaACCInputDC_v2 attestatoRichiesto) {return base.Channel.RichiediAttestatoCorrettaConservazione_v2(UserIdentity, attestatoRichiesto);}

        public GetTipoDocumentoOutputDC GetTipoDocumento(UserIdentityInputDC UserIdentity, int IdObject) {return base.Channel.GetTipoDocumento(UserIdentity, IdObject);}

        public GetTipoDocumentoOutputDC_v2 GetTipoDocumento_v2(UserIdentityInputDC UserIdentity, string IdentificativoUnivoco) {return base.Channel.GetTipoDocumento_v2(UserIdentity, IdentificativoUnivoco);}

        public SearchTipoDocumentoOutputDC GetTipiDocumenti(UserIdentityInputDC UserIdentity, SearchTipoDocumentoInputDC SearchTipoDocumento) {return base.Channel.GetTipiDocumenti(UserIdentity, SearchTipoDocumento);}

        public SearchTipoDocumentoOutputDC_v2 GetTipiDocumenti_v2(UserIdentityInputDC UserIdentity, SearchTipoDocumentoInputDC SearchTipoDocumento) {return base.Channel.GetTipiDocumenti_v2(UserIdentity, SearchTipoDocumento);}

        public SearchPdAOutputDC GetRandomIdPdAList(UserIdentityInputDC UserIdentity, int MaxListLength) {return base.Channel.GetRandomIdPdAList(UserIdentity, MaxListLength);}

        public SearchPdAOutputDC_v2 GetRandomIdPdAList_v2(UserIdentityInputDC UserIdentity, int MaxListLength) {return base.Channel.GetRandomIdPdAList_v2(UserIdentity, MaxListLength);}

        public RichiestaAttestatiOutputDC RichiediAttestatiCorrettaConservazione(UserIdentityInputDC UserIdentity, RichiestaACCInputDC[] richiesteAcc) {return base.Channel.RichiediAttestatiCorrettaConservazione(UserIdentity, richiesteAcc);}

        public RichiestaAttestatiOutputDC_v2 RichiediAttestatiCorrettaConservazione_v2(UserIdentityInputDC UserIdentity, RichiestaACCInputDC_v2[] richiesteAcc) {return base.Channel.RichiediAttestatiCorrettaConservazione_v2(UserIdentity, richiesteAcc);}

        public VerificaAttestatiOutputDC VerificaAttestatiCorrettaConservazione(UserIdentityInputDC UserIdentity, int idRichiesta) {return base.Channel.VerificaAttestatiCorrettaConservazione(UserIdentity, idRichiesta);}

        public VerificaAttestatiOutputDC_v2 VerificaAttestatiCorrettaConservazione_v2(UserIdentityInputDC UserIdentity, string idRichiesta) {return base.Channel.VerificaAttestatiCorrettaConservazione_v2(UserIdentity, idRichiesta);}
    }
}
