/*
 * Method model for partial methods; it adds nothing to MethodInfo.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    public class PartialMethodInfo : MethodInfo
    {
    }
}
