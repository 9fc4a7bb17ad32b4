/*
 * Platforms tagged with premake values; x86 maps to x32 and AnyCPU to Universal.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions
{
    public enum PlatformType
    {
        [PremakeValue("x32")] x86,

        [PremakeValue("x64")] x64,

        [PremakeValue("Universal")] AnyCPU,
    }
}
