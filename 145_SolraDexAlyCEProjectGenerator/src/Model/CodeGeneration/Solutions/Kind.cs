/*
 * Project kinds tagged with premake values; WindowsApp maps to WindowedApp and Library to
 * SharedLib.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions
{
    public enum Kind
    {
        [PremakeValue("ConsoleApp")] ConsoleApp,

        [PremakeValue("WindowedApp")] WindowsApp,

        [PremakeValue("SharedLib")] Library
    }
}
