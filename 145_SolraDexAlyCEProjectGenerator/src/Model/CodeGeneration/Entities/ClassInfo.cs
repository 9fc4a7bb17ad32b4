namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    /// <summary>
    ///     A class written by the compilation unit template.
    /// </summary>
    public class ClassInfo : BaseClassInfo
    {
    }

    /// <summary>
    ///     The key class nested in an entity.
    /// </summary>
    public class CollectionClassInfo : ClassInfo
    {
    }

    /// <summary>
    ///     The class of an automated entity: its properties write the dependent suggestion and
    ///     adjustment hooks.
    /// </summary>
    public class AutomatedClassInfo : ClassInfo
    {
    }
}
