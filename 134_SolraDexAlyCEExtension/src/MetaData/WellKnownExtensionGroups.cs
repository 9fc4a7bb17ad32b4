namespace SolraDex.AlyCE.Extension.MetaData
{
    /// <summary>
    /// Group codes for TargetGroupCode in the known-interface catalogue. These are mutable static
    /// fields, not constants, so assigning to one changes it for every caller, and the values are
    /// matched as exact strings.
    /// </summary>
    public static class WellKnownExtensionGroups
    {
        /// <summary>
        /// Gruppo di estensioni legate alla sessione
        /// </summary>
        public static string Session = "Session";

        /// <summary>
        /// Biz publish event
        /// </summary>
        public static string BizPublish = "BizPublish";

        /// <summary>
        /// Cretae event
        /// </summary>
        public static string BizCreate = "BizCreate";

        /// <summary>
        /// Biz delete event
        /// </summary>
        public static string BizDelete = "BizDelete";

        /// <summary>
        /// Biz validate event
        /// </summary>
        public static string BizValidate = "BizValidate";

        /// <summary>
        /// Biz custom event
        /// </summary>
        public static string BizCustom = "BizCustom";

        /// <summary>
        /// Long operation execute event
        /// </summary>
        public static string LongOpExecute = "LongOpExecute";

        /// <summary>
        /// Long operation output issue event
        /// </summary>
        public static string LongOpOutputIssue = "LongOpOutputIssue";

        /// <summary>
        /// Long operation TryValidate event
        /// </summary>
        public static string LongOpTryValidate = "LongOpTryValidate";

        /// <summary>
        /// Attività lg default close
        /// </summary>
        public static string LongOpClose = "LongOpClose";

        /// <summary>
        /// Attività lg default clean
        /// </summary>
        public static string LongOpClean = "LongOpClean";

        /// <summary>
        /// LongOperation custom event
        /// </summary>
        public static string LongOpCustom = "LongOpCustom";

        /// <summary>
        /// Pre execute
        /// </summary>
        public static string PreExecute = "PreExecute";

        /// <summary>
        /// Post execute
        /// </summary>
        public static string PostExecute = "PostExecute";

        /// <summary>
        /// QueryDescriptorCutsom
        /// </summary>
        public static string QueryDescriptorCustom = "QueryDescriptorCustom";

        /// <summary>
        /// Manager Validate
        /// </summary>
        public static string ManagerValidate = "ManagerValidate";

        /// <summary>
        /// Manager Delete
        /// </summary>
        public static string ManagerDelete = "ManagerDelete";

        /// <summary>
        /// Manager Publish
        /// </summary>
        public static string ManagerPublish = "ManagerPublish";

        /// <summary>
        /// Manager Mapper
        /// </summary>
        public static string ManagerMapper = "ManagerMapper";

        /// <summary>
        /// Manager Custom
        /// </summary>
        public static string ManagerCustom = "ManagerCustom";
    }
}
