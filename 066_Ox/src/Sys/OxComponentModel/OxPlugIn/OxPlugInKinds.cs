// Written from the callers in this part (the original file is missing): the attributes of the
// plug-ins.
using System;
using Ox.Framework.Sys.Module;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    /// <summary>An action of a plug-in: its command id, texts and sort key.</summary>
    [AttributeUsage(AttributeTargets.Assembly | AttributeTargets.Class | AttributeTargets.Struct, Inherited = false, AllowMultiple = true)]
    public class OxPlugInActionInfoAttribute : OxCommandIdAttribute
    {
        private string text;
        private string description;
        private string toolTip;

        public OxPlugInActionInfoAttribute(string uid, string text)
            : this(uid, text, string.Empty, string.Empty)
        {
        }

        public OxPlugInActionInfoAttribute(string uid, string text, string description, string toolTip)
            : base(uid)
        {
            this.text = text;
            this.description = description;
            this.toolTip = toolTip;
        }

        protected override bool AutorisedEmptyUid
        {
            get { return false; }
        }

        protected string TextValue { get { return text; } set { text = value; } }
        protected string DescriptionValue { get { return description; } set { description = value; } }
        protected string ToolTipValue { get { return toolTip; } set { toolTip = value; } }

        public virtual string Text { get { return text; } }
        public virtual string Description { get { return description; } }
        public virtual string ToolTip { get { return toolTip; } }

        public bool Ignore { get; set; }

        /// <summary>The sort key of the action among the actions of its plug-in.</summary>
        public object Key { get; set; }
    }

    /// <summary>A menu group of the application (the root of plug-in actions).</summary>
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = true)]
    public class OxRootMenuGroupAttribute : OxCommandIdAttribute
    {
        private string text;
        private string description;
        private string toolTip;

        public OxRootMenuGroupAttribute(string uid, string text)
            : this(uid, text, string.Empty, string.Empty)
        {
        }

        public OxRootMenuGroupAttribute(string uid, string text, string description, string toolTip)
            : base(uid)
        {
            this.text = text;
            this.description = description;
            this.toolTip = toolTip;
        }

        protected override bool AutorisedEmptyUid
        {
            get { return true; }
        }

        protected string TextValue { get { return text; } set { text = value; } }
        protected string DescriptionValue { get { return description; } set { description = value; } }
        protected string ToolTipValue { get { return toolTip; } set { toolTip = value; } }

        public bool Ignore { get; set; }

        public virtual string Text { get { return text; } }
        public virtual string Description { get { return description; } }
        public virtual string ToolTip { get { return toolTip; } }
    }

    /// <summary>The validator of the plug-in types of a factory (an IOxValidatorPlugInType class).</summary>
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = false, Inherited = false)]
    public sealed class OxValidatorPlugInTypeAttribute : OxBaseAttribute, IOxValidatorPlugInType
    {
        private readonly Type typeOfValidator;
        [NonSerialized]
        private IOxValidatorPlugInType validator;

        public OxValidatorPlugInTypeAttribute(Type typeOfValidator)
        {
            if (typeOfValidator == null || !typeof(IOxValidatorPlugInType).IsAssignableFrom(typeOfValidator))
                throw new Ox.Sys.ModelException.OxArgumentException("typeOfValidator");
            this.typeOfValidator = typeOfValidator;
        }

        public void Validate(Type typeOfPlugIn)
        {
            if (validator == null)
                validator = (IOxValidatorPlugInType)Ox.Framework.Sys.Utils.ClassUtils.CreateNonPublicInstance(typeOfValidator);
            validator.Validate(typeOfPlugIn);
        }
    }
}
