namespace SolraDex.AlyCE.Shared.Messages
{
    /// <summary>
    /// One text of the thesaurus as the composers read it: the text id, its wording, the
    /// vocabulary item it belongs to (null for the base text) and whether it is a customisation.
    /// </summary>
    public class ThesaurusItem
    {
        public long Key { get; set; }
        public string Value { get; set; }
        public long? IdVoceTS { get; set; }
        public bool Pers { get; set; }
    }
}
