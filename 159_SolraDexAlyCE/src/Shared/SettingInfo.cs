namespace SolraDex.AlyCE.Shared
{
    /// <summary>
    /// A setting as the developer defines it.
    /// </summary>
    public class StandardSettingInfo
    {
        public string Name { get; set; }
        public string Group { get; set; }
        public string DataType { get; set; }
        public string InputMask { get; set; }
        public string DefaultValue { get; set; }
        public bool IsConfigurable { get; set; }
        public bool IsEncrypted { get; set; }
    }

    /// <summary>
    /// A setting's value for one customisation level (LevelId) and key (LevelKey).
    /// </summary>
    public class CustomSettingInfo
    {
        public int LevelId { get; set; }
        public string LevelKey { get; set; }
        public string Value { get; set; }
    }

    /// <summary>
    /// The general level holds the value valid everywhere; it has no key of its own.
    /// </summary>
    public static class SettingConstants
    {
        public const int generalLevelId = 0;
        public const string generalLevelKey = "";
    }
}
