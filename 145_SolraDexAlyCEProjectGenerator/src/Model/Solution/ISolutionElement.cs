/*
 * Internal solution element rendered as text with an indent that defaults to empty.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.Solution
{
    internal interface ISolutionElement
    {
        string ToSolutionString(string indent = "");
        string StartToken { get; }
        string EndToken { get;}
    }
}
