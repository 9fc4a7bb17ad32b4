namespace SolraDex.AlyCE.Services
{
    /// <summary>
    /// Read side: controls skip their data work while IsDesignMode is set.
    /// </summary>
    public interface IDesignProperties
    {
        bool IsDesignMode { get; }
    }

    /// <summary>
    /// Write side, for the tools that host the framework's classes at design time.
    /// </summary>
    public interface IDesignPropertiesSet
    {
        bool IsDesignMode { set; }
    }

    internal class DesignProperties : IDesignProperties, IDesignPropertiesSet
    {
        public bool IsDesignMode { get; set; }
    }
}
