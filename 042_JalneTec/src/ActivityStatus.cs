    /// <summary>
    /// Holds an activity status as a code paired with its description text.
    /// </summary>
    public class ActivityStatus
    {
        public string description { get; set; }
        public string code { get; set; }

    }
