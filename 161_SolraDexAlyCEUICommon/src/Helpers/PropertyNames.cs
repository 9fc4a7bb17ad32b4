/*
 * Shared string constants, each equal to its own member name, for referring to properties by name
 * without repeating literals.
 */
namespace SolraDex.AlyCE.UI.Common.Helpers
{
    public static class PropertyNames
    {
        public const string State = "State";

        public const string Entity = "Entity";

        public const string EntityLookupEnabled = "EntityLookupEnabled";

        public const string ExtensionInfo = "ExtensionInfo";
    }
}
