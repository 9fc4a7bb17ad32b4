/*
 * Instruction that tags a line of generated code with a property name; ToCode returns the code
 * unchanged, while PropName exposes the tag.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    public class PropertyAwareMethodInstruction : IInstruction
    {
        private readonly string _propName;
        private readonly string _code;

        public PropertyAwareMethodInstruction(string propName, string code)
        {
            _propName = propName;
            _code = code;
        }

        public string PropName { get { return _propName; } }

        public string ToCode()
        {
            return _code;
        }
    }
}
