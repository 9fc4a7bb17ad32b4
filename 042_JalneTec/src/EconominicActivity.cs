    /// <summary>
    /// Wraps the Ateco code of a company's economic activity.
    /// </summary>
    public class EconominicActivity
    {
        public Ateco ateco { get; set; }
    }
