// Written from the callers in this part (the original file is missing): the texts of a member
// shown to users (description, display name, tooltip).
using System;

namespace Ox.Framework.Sys.ComposantModel
{
    [AttributeUsage(AttributeTargets.All, AllowMultiple = false)]
    public class PRISATRODescriptionAttribute : PRISATROBaseAttribute
    {
        private readonly string description;

        public PRISATRODescriptionAttribute(string description)
        {
            this.description = description;
        }

        public virtual string Description { get { return description; } }
    }

    [AttributeUsage(AttributeTargets.All, AllowMultiple = false)]
    public class PRISATRODisplayNameAttribute : PRISATROBaseAttribute
    {
        private readonly string displayName;

        public PRISATRODisplayNameAttribute(string displayName)
        {
            this.displayName = displayName;
        }

        public virtual string DisplayName { get { return displayName; } }
    }

    [AttributeUsage(AttributeTargets.All, AllowMultiple = false)]
    public class PRISATROToolTipAttribute : PRISATROBaseAttribute
    {
        private readonly string toolTip;

        public PRISATROToolTipAttribute(string toolTip)
        {
            this.toolTip = toolTip;
        }

        public virtual string ToolTip { get { return toolTip; } }
    }
}
