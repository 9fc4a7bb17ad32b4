/*
 * Declares a message action on an assembly, class or struct, with several allowed per target, each
 * carrying a fresh GUID string as its uid.
 */
using System;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    [AttributeUsage(AttributeTargets.Assembly | AttributeTargets.Class| AttributeTargets.Struct, Inherited = false, AllowMultiple = true)]
    public class OxPlugInMessageInfoAttribute : OxPlugInActionInfoAttribute
    {
        private object tag;
        
        private string name;

        private object Tag
        {
            get
            {
                return tag;
            }
            set
            {
                this.tag = value;
            }
        }

        protected override bool AutorisedEmptyUid
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// A new GUID per instance means two attributes never share a uid, even when they have the
        /// same name and text; name is stored here and not passed to the base.
        /// </summary>
        public OxPlugInMessageInfoAttribute(string name, string text)
			: base( Guid.NewGuid().ToString(), text  )
		{
            this.name = name;
		}
        public OxPlugInMessageInfoAttribute(string name, string text, string description, string toolTip)
			: base( Guid.NewGuid().ToString(),  text , description , toolTip)
		{
            this.name = name;
		}
	}
}
