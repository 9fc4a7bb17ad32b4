/*
 * Registers a plug-in by the name of a registered class instead of a Type. The Type is resolved
 * through PRISATRORegisterClass on the first read of TypeOfPluIn and stored with SetTypeOfPlugIn.
 * With the single-argument constructor the UID is derived from that Type only then.
 */
using Ox.Framework.Sys.RegisterClasse;
using System;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = true)]
    public sealed class OxRegisterPlugInByRefClassAttribute : OxRegisterPlugInTypeAttribute
    {
        readonly string refClass;
        bool getGUID;

        /// <summary>
        /// getGUID true means the UID will come from the resolved Type.
        /// </summary>
        public OxRegisterPlugInByRefClassAttribute(string refClass)
        {
            this.refClass = refClass;
            this.getGUID = true;
        }
        public OxRegisterPlugInByRefClassAttribute(string uid, string refClass)
            : this(uid, Guid.Empty, refClass)
        { }

        /// <summary>
        /// The menuGroup argument is not used; the given uid is kept as the UID.
        /// </summary>
        public OxRegisterPlugInByRefClassAttribute(string uid, Guid menuGroup, string refClass)
            : this(refClass)
        {
            // Runs after this(refClass) has set getGUID to true; clearing it here keeps the given
            // uid from being replaced when the type is resolved.
            SetUIDValue(uid);
            this.getGUID = false;
        }

        public override Type TypeOfPluIn
        {
            get
            {
                if (base.TypeOfPluIn == null)
                {
                    if (!PRISATRORegisterClass.IsRegister(refClass))
                        throw new OxPlugInException("not register " + refClass);
                    SetTypeOfPlugIn(PRISATRORegisterClass.GetRefClass(refClass).TypeClass);
                    if (getGUID)
                    {
                        // Reading this.TypeOfPluIn re-enters this getter. Once SetTypeOfPlugIn has
                        // stored the type, base.TypeOfPluIn is non-null, so the getter returns
                        // without resolving again.
                        SetUIDValue(StandardAttributeUtils.GetGuid(this.TypeOfPluIn).ToString());
                    }
                }
                return base.TypeOfPluIn;
            }
        }

        public string RefClass { get { return refClass; } }
    }
}
