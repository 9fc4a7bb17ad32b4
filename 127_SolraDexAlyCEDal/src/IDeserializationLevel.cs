namespace SolraDex.AlyCE.Dal
{
    /// <summary>
    /// Which related entities a read loads with the entity: a named level (IStoredDlevel), a level
    /// written out (IExplicitDlevel) or none (EmptyDlevel).
    /// </summary>
    public interface IDeserializationLevel
    {
    }

    /// <summary>
    /// A level described on the entity type T, as the With... calls of DeserializationLevelExtension
    /// chain it (internal relations).
    /// </summary>
    public interface IDeserializationLevel<T> : IDeserializationLevel
    {
    }

    /// <summary>
    /// The same description once it lists the external relations of T: only external relations
    /// can follow (they come after the internal ones in the text).
    /// </summary>
    public interface IExternalDeserializationLevel<T> : IDeserializationLevel
    {
    }
}
