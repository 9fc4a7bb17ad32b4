/*
 * Models the generated == and != operators of a class. Both are public static, return "Boolean"
 * (typeof(bool).Name), and take two parameters of the class type named obj and other.
 * OperatorMethod adds nothing and is only their shared base.
 */
using SolraDex.AlyCE.ProjectGenerator.Extension;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    public abstract class OperatorMethod : MethodInfo
    {
    }

    public class EqOperatorMethod : OperatorMethod
    {
        public EqOperatorMethod(string className)
        {
            AccessModifier = AccessModifier.Public;
            IsStatic = true;
            Name = "operator ==";
            ReturnType = typeof (bool).Name;

            // Parameters is a HashSet keyed by Name, so both entries are kept only because their
            // names differ.
            Parameters.AddRange(new[]
            {
                new Parameter {Type = className, Name = "obj"},
                new Parameter {Type = className, Name = "other"}
            });
        }
    }

    public class NeqOperatorMethod : OperatorMethod
    {
        public NeqOperatorMethod(string className)
        {
            AccessModifier = AccessModifier.Public;
            IsStatic = true;
            Name = "operator !=";
            ReturnType = typeof (bool).Name;

            Parameters.AddRange(new[]
            {
                new Parameter {Type = className, Name = "obj"},
                new Parameter {Type = className, Name = "other"}
            });
        }
    }
}
