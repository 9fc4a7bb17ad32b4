namespace TeamPortalWSClient.TPWsProxy {
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")]
    public delegate void notificaCompletedEventHandler(object sender, notificaCompletedEventArgs e);
}
