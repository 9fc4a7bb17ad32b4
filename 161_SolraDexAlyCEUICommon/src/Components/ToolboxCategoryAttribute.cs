using System;

namespace SolraDex.AlyCE.UI.Common.Components
{
    /// <summary>
    /// The category of the UI designer's toolbox a control is listed under.
    /// </summary>
    [AttributeUsage(AttributeTargets.Class, Inherited = false)]
    public sealed class ToolboxCategoryAttribute : Attribute
    {
        /// <summary>
        /// Controls that come with the product and are not sold as a separate plug-in.
        /// </summary>
        public const string PlugNoBuy = "PlugNoBuy";

        public ToolboxCategoryAttribute(string category)
        {
            Category = category;
        }

        public string Category { get; private set; }
    }
}
