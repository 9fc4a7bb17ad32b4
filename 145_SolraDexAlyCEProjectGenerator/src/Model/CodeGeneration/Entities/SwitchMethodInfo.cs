/*
 * Method model for a switch: the switched variable, its cases, and text placed before and after
 * it. CaseStatements is a HashSet, so equal cases collapse and their order isn't guaranteed.
 */
using System.Collections.Generic;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    public class SwitchMethodInfo : MethodInfo
    {
        public SwitchMethodInfo()
        {
            CaseStatements = new HashSet<CaseStatement>();
        }

        public ICollection<CaseStatement> CaseStatements { get; private set; }

        public string SwitchVariable { get; set; }

        public string PreSwitch { get; set; }

        public string PostSwitch { get; set; }
    }
}
