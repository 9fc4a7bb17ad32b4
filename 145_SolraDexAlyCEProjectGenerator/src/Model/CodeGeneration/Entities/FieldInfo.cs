namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    /// <summary>
    ///     Field info.
    /// </summary>
    public class FieldInfo : FieldBase, IField, ITypeDefinition
    {
        /// <summary>
        ///     Indicate if readonly.
        /// </summary>
        public virtual bool IsReadOnly { get; set; }

        /// <summary>
        /// Left virtual here so FieldAssignmentInfo can add its const check.
        /// </summary>
        public override bool IsStatic
        {
            get;
            set;
        }
    }
}
