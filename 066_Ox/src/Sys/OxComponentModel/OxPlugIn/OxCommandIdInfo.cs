/*
 * Base class for named entries identified by an IOxCommandId, holding display text, tooltip,
 * description, an ignore flag and an optional key. Identity is wholly delegated to the command id:
 * hash code, ToString, equality and ordering all forward to it, so two infos with equal command
 * ids are equal whatever their text. The extension hooks also accept a bare Guid or string and
 * pass it to the command id for comparison. Disposing an info frees its command id.
 */
namespace Ox.Sys.OxComponentModel.OxPlugIn {

    using System;

    using Ox.Framework.Sys.Interfaces;
    using Ox.Framework.Sys.ComposantModel;
    using Ox.Framework.Sys.PRISATROReflection;

    using Ox.Sys.ModelException;

    using System.Diagnostics;
    using System.ComponentModel;

    using Ox.Framework.Sys.Utils;
    using Ox.Framework.Sys.Security;
    using Ox.Framework.Sys.ComposantModel.PRISATROConverter;

    using System.Security.Permissions;

    /// <summary>
    /// BaseId Info
    /// </summary>
    [DebuggerDisplay("Text={Text};Id={CommandId.Id}")]
    [Serializable]
    public abstract class OxCommandIdInfo : AbstractIdentifInstance<IOxCommandId, IOxCommandIdInfo>, IOxCommandIdInfo {
        /// <summary>
        /// Plain backing fields with no validation; null is allowed, and FactoryPlugInInfo treats
        /// null and empty alike when filling them.
        /// </summary>
        private string _Text;
        private string _Description;
        private string _ToolTip;

        private bool ignore;

        /// <summary>
        /// Set only from inside this assembly, as FactoryPlugInActionInfo does when building action
        /// infos; otherwise it stays null.
        /// </summary>
        public Object Key {
            get;
            internal set;
        }

        /// <summary>
        /// Only Guid and string count as comparable here, and the test is an exact type match, so
        /// any other type is rejected even if it could be converted.
        /// </summary>
        protected override bool ExtendSupportedType(object obj) {
            return obj.GetType() == typeof(Guid) || obj.GetType() == typeof(string);
        }

        /// <summary>
        /// Comparison and equality with a Guid or string are forwarded unchanged to the command id,
        /// which decides how to match them.
        /// </summary>
        protected override int ExtendCompareTo(object obj) {
            return Id.CompareTo(obj);
        }

        protected override bool ExtendEquals(object obj) {
            return Id.Equals(obj);
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected override void DoExpliciteDispose(ref IOxCommandId id) {
            // The command id is released inside try so the base dispose still runs in finally even
            // when freeing it throws.
            try {
                ClassUtils.FreeAndNull(ref id);
            } finally {
                base.DoExpliciteDispose(ref id);
            }
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected OxCommandIdInfo() {
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected OxCommandIdInfo(IOxCommandId uid, bool ignore)
            : base(uid) {
            this.ignore = ignore;
        }

        [Browsable(false)]
        public IOxCommandId CommandId {
            get {
                return Id;
            }
        }

        [LocalizableAttribute(true)]
        [BindableAttribute(true)]
        [BrowsableAttribute(true)]
        [CategoryAttribute("OxPlugin Informations")]
        public String Text {
            get {
                return _Text;
            }

            [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
            set {
                _Text = value;
            }
        }

        [LocalizableAttribute(true)]
        [BindableAttribute(true)]
        [BrowsableAttribute(true)]
        [CategoryAttribute("OxPlugin Informations")]
        public String ToolTip {
            get {
                return _ToolTip;
            }

            [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
            set {
                _ToolTip = value;
            }
        }

        [LocalizableAttribute(true)]
        [BindableAttribute(true)]
        [BrowsableAttribute(true)]
        [CategoryAttribute("OxPlugin Informations")]
        public String Description {
            get {
                return _Description;
            }

            [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
            set {
                _Description = value;
            }
        }

        /// <summary>
        /// Sealed so derived infos cannot change identity; hash code and equality both use the
        /// command id and so stay consistent with each other.
        /// </summary>
        protected sealed override int DoGetHashCode() {
            return CommandId.GetHashCode();
        }


        protected sealed override string DoToString() {
            return CommandId.ToString();
        }


        protected sealed override bool DoEquals(IOxCommandId other) {
            return CommandId.Equals(other);
        }


        protected sealed override int DoCompareTo(IOxCommandId other) {
            return CommandId.CompareTo(other);
        }

        /// <summary>
        /// Kept out of localization, binding and property browsing, unlike the three text
        /// properties above, which appear under "OxPlugin Informations".
        /// </summary>
        [LocalizableAttribute(false)]
        [BindableAttribute(false)]
        [BrowsableAttribute(false)]
        public bool Ignore {
            get {
                return ignore;
            }

            [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
            protected set {
                ignore = value;
            }
        }
    }
}
