namespace SolraDex.AlyCE.Dal
{
    /// <summary>
    /// The EmptyDlevel class.
    /// </summary>
    public class EmptyDlevel : IDeserializationLevel
    {
    }
}
