/*
 * Builds a ToString override whose body formats each key property as "Name:value" and joins them
 * with ", ".
 */
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Edmx;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    public class KeyToStringMethodInfo : InstructionMethodInfo<CodeLine>
    {
        public KeyToStringMethodInfo(EntityProperty[] keyProperties)
        {
            AccessModifier = AccessModifier.Public;
            Name = "ToString";
            ReturnType = "string";
            IsOverride = true;
            AddInstructionToMethodBody(new CodeLine("IList<string> strings = new List<string>();"));
            AddInstructionToMethodBody(new CodeLine("string tos;"));

            // For key properties Id and Code this emits two pairs of lines, so the generated
            // method returns "Id:…, Code:…". An empty array leaves only the list setup and a join
            // of nothing, which gives "".
            foreach (EntityProperty name in keyProperties)
            {
                AddInstructionToMethodBody(new CodeLine(string.Format("tos = PropertyToString({0});", name.Name)));
                AddInstructionToMethodBody(new CodeLine("strings.Add(String.Format(\"" + name.Name + ":{0}\", tos));"));
            }

            AddInstructionToMethodBody(new CodeLine("return String.Join(\", \", strings);"));
        }
    }
}
