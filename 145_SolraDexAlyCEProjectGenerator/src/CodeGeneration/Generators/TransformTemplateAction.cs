/*
 * Delegate form of a parameterless template transform that returns the rendered text.
 */
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Generators
{
    public delegate string TransformTemplateAction();
}
