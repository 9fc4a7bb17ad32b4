namespace SolraDex.FenriVia.WFO.Managers
{
    /// <summary>
    /// The actions that the managers ask of the VB6 service bus (IComWrapper.ExecuteSBUSAction).
    /// </summary>
    public enum SBUSActionId
    {
        CreateKnosMGDocumentoPdfFromMgDocumenti
    }
}
