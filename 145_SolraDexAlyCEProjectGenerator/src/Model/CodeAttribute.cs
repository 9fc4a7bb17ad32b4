using System;

namespace SolraDex.AlyCE.ProjectGenerator.Model
{
    /// <summary>
    /// The C# keyword that an enum member stands for.
    /// </summary>
    [AttributeUsage(AttributeTargets.Field)]
    public sealed class CodeAttribute : Attribute
    {
        public CodeAttribute(string code)
        {
            Code = code;
        }

        public string Code { get; private set; }
    }
}
