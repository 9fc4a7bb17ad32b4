using System.Collections.Generic;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    /// <summary>
    ///     Auto property, or a property over a backing field when one is set.
    /// </summary>
    public class Property : PropertyBase
    {
        public FieldBase BackingField { get; set; }
    }

    /// <summary>
    ///     Property with a getter only, made of the given statements.
    /// </summary>
    public class ReadonlyProperty : PropertyBase
    {
        public ReadonlyProperty()
        {
            ReturnStatements = new List<string>();
        }

        public FieldBase BackingField { get; set; }
        public ICollection<string> ReturnStatements { get; private set; }
    }

    /// <summary>
    ///     Property with written get and set bodies; an empty body reads or writes the backing
    ///     field.
    /// </summary>
    public class CustomGetSetProperty : PropertyBase
    {
        public CustomGetSetProperty()
        {
            GetStatements = new List<string>();
            SetStatements = new List<string>();
        }

        public FieldBase BackingField { get; set; }
        public bool IsReadOnly { get; set; }
        public ICollection<string> GetStatements { get; private set; }
        public ICollection<string> SetStatements { get; private set; }
    }

    /// <summary>
    ///     A field that is named by the model and not written to the class.
    /// </summary>
    public class UnexistentBackingField : FieldInfo
    {
    }

    /// <summary>
    ///     "{ get; set; }" property with no backing field.
    /// </summary>
    public class AutoProperty : PropertyBase
    {
    }
}
