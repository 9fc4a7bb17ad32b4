/*
 * Field model that also carries an assigned value and keeps the C# rule that a constant is neither
 * readonly nor static. Each of the three setters checks the other flags through Check.ThrowIf with
 * a ModelException.
 */
using SolraDex.AlyCE.ProjectGenerator.Exceptions;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    /// <summary>
    ///     Field assignment.
    /// </summary>
    public class FieldAssignmentInfo : FieldInfo
    {
        private bool _isConst;

        /// <summary>
        ///     Value that going to be assigned.
        /// </summary>
        public string Value { get; set; }

        /// <summary>
        ///     Indicate if constant.
        /// </summary>
        public bool IsConst
        {
            get { return _isConst; }
            // The guards run for any assigned value, so even setting IsConst to false is rejected
            // while IsReadOnly or IsStatic is true; clear those first.
            set
            {
                Check.ThrowIf<ModelException>(IsReadOnly, "A constant cannot be readonly.");
                Check.ThrowIf<ModelException>(IsStatic, "A constant cannot be static, constant are implicitly static.");
                _isConst = value;
            }
        }

        /// <summary>
        ///     Indicate if readonly.
        /// </summary>
        public override bool IsReadOnly
        {
            get { return base.IsReadOnly; }
            // Once IsConst is true, IsReadOnly and IsStatic cannot be assigned at all, not even
            // false, until IsConst is set back to false.
            set
            {
                Check.ThrowIf<ModelException>(IsConst, "A constant cannot be readonly.");
                base.IsReadOnly = value;
            }
        }

        public override bool IsStatic
        {
            get { return base.IsStatic; }
            set
            {
                Check.ThrowIf<ModelException>(IsConst, "A constant cannot be static, constant are implicitly static.");
                base.IsStatic = value;
            }
        }
    }
}
