namespace SolraDex.AlyCE.DomainModel
{
    using System.Runtime.Serialization;

    /// <summary>
    /// Base of the object-parameter information that a generated entity holds through its
    /// IParamsInfoProvider property (named by the project generator, 145).
    /// </summary>
    [DataContract(IsReference = true)]
    public abstract class BaseObjectParamsInfo
    {
    }
}
