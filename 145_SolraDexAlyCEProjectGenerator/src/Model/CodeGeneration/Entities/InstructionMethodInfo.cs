/*
 * Method model whose body is an ordered list of instructions, which can be appended, inserted at
 * an index or removed.
 */
using System.Collections.Generic;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    public class InstructionMethodInfo<TInstruction> : MethodInfo where TInstruction : IInstruction
    {
        private readonly List<TInstruction> _strings;

        public InstructionMethodInfo()
        {
            _strings = new List<TInstruction>();    
        }

        public IEnumerable<TInstruction> Instructions { get { return _strings; } }

        public void AddInstructionToMethodBody(TInstruction instruction)
        {
            _strings.Add(instruction);
        }

        /// <summary>
        /// Removes only the first equal instance; an instruction that is not in the list is ignored
        /// without error.
        /// </summary>
        public void DeleteInstructionMethodBody(TInstruction instruction)
        {
            _strings.Remove(instruction);
        } 

        /// <summary>
        /// List.Insert throws ArgumentOutOfRangeException unless 0 &lt;= position &lt;= count; a
        /// position equal to count appends.
        /// </summary>
        public void AddInstructionToMethodBody(int position, TInstruction instruction)
        {
            _strings.Insert(position, instruction);
        }
    }
}
