/*
 * Holds one fixed line of generated code; ToCode returns the string exactly as given, null
 * included.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    public class CodeLine : IInstruction
    {
        private readonly string _code;

        public CodeLine(string code)
        {
            _code = code;
        }

        public string ToCode()
        {
            return _code;
        }
    }
}
