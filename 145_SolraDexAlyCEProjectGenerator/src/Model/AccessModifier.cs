/*
 * Access modifiers, each tagged with its C# keyword text.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model
{
    public enum AccessModifier
    {
        [CodeAttribute("public")] Public,

        [CodeAttribute("internal")] Internal,

        [CodeAttribute("protected internal")] ProtectedInternal,

        [CodeAttribute("protected")] Protected,

        [CodeAttribute("private")] Private,

        /// <summary>
        /// Tagged with empty text; its value of 1000 keeps it apart from 0 to 4.
        /// </summary>
        [CodeAttribute("")] None = 1000
    }
}
