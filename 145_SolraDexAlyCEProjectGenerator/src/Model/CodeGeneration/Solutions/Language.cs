/*
 * Languages tagged with the premake names C# and C++.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions
{
    public enum Language
    {
        [PremakeValue("C#")] CSharp,

        [PremakeValue("C++")] CPP
    }
}
