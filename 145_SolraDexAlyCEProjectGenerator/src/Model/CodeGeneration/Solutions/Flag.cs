/*
 * Build flags tagged with premake values; two names differ from their tags.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions
{
    public enum Flag
    {
        [PremakeValue("Optimize")] Optimize,
        [PremakeValue("Symbols")] GenerateSymbols,
        [PremakeValue("Unsafe")] Unsafe,
        [PremakeValue("WinMain")] EntryPoint
    }
}
