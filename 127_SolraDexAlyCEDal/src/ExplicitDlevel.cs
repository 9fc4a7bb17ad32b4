namespace SolraDex.AlyCE.Dal
{
    /// <summary>
    /// The ExplicitDlevel class.
    /// </summary>
    public class ExplicitDlevel : IExplicitDlevel
    {
    /// <summary>
    /// Initializes a new instance of the <see cref="ExplicitDlevel"/> class.
    /// </summary>
    /// <param name="level">The level<see cref="string"/>.</param>
        public ExplicitDlevel(string level)
        {
            // The level is stored as given; null or empty is not rejected here.
            this.Level = level;
        }

    /// <summary>
    /// Gets the Level.
    /// </summary>
        public string Level { get; private set; }
    }
}
