namespace SolraDex.AlyCE.Biz
{
    /// <summary>
    /// Marks a service interface that BizFactory.CreateService activates by name: the class is the
    /// interface name without its "I", in the assembly (and namespace) named like the interface's
    /// assembly with ".Biz" before its last part.
    /// </summary>
    public interface IServiceActivation
    {
    }

    /// <summary>
    /// Marks a biz interface that BizFactory.CreateBiz activates by the same naming rule instead of
    /// through the metadata.
    /// </summary>
    public interface IBizServiceActivation
    {
    }
}
