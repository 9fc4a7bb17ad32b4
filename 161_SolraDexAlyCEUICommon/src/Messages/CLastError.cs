namespace SolraDex.AlyCE.UI.Common.Messages
{
    /// <summary>
    /// The error a called program reports with its reply: Number 0 means success.
    /// </summary>
    public class CLastError
    {
        public int Number { get; set; }

        public string Description { get; set; }

        public override string ToString()
        {
            return string.Format("{0}: {1}, {2}: {3}", "Number", Number, "Description", Description);
        }
    }
}
