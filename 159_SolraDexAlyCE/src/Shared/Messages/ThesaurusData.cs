namespace SolraDex.AlyCE.Shared.Messages
{ 
  // nuova versione usata nel sistema messaggi
  public class ThesaurusData
  {
    /// <summary>
    /// Each row is one description text for an item in one culture.
    /// </summary>
    public long ID { get; set; }
    public long IdVociTs { get; set; }
    public string Descrizione { get; set; }
    public string CultureName { get; set; }
  }
}
