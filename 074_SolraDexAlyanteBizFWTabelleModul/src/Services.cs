namespace SolraDex.Alyante.Biz.FW_TabelleModulo
{
    /// <summary>
    /// The Polyedro services of FW90_TPSERVICES by their id (Idservizio), as PolyedroWSFWBiz
    /// publishes them; the same codes as PolyedroWSTypeFW.
    /// </summary>
    internal enum Services : short
    {
        Jboss = 1,
        Notification = 2,
        Apps = 3,
        Authenticate = 4,
        WorkFlow = 5,
        ReportServer = 6
    }
}
