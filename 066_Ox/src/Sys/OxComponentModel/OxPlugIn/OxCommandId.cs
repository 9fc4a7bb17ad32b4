/*
 * Guid-based identity of a plug-in command, carrying its menu group and the attribute provider it
 * was declared on. Public construction rejects Guid.Empty, so an empty id is obtained only through
 * the internal EmptyCommandId factories, which use the protected constructor and SetId. Comparison
 * accepts a Guid or a Guid string as well as another id.
 */
using Ox.Framework.Sys.PRISATROReflection;
using System;
using System.Reflection;
using System.Security.Permissions;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    [Serializable]
    public class OxCommandId : AbstractIdentifInstance<Guid, IOxCommandId>, IOxCommandId
    {
        protected override void ExpliciteDispose()
        {
            base.ExpliciteDispose();
        }

        #region Constructor

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        internal static IOxCommandId EmptyCommandId(ICustomAttributeProvider metaData)
        {
            return EmptyCommandId(Guid.Empty, metaData);
        }

        /// <summary>
        /// Produces an id of Guid.Empty without the empty check, with the given menu group
        /// (Guid.Empty in the one-argument form) and metadata.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        internal static IOxCommandId EmptyCommandId(Guid menuGroup, ICustomAttributeProvider metaData)
        {
            OxCommandId commandId = new OxCommandId();
            commandId.SetId(Guid.Empty);
            commandId.menuGroup = menuGroup;
            commandId._MetaData = metaData;

            return commandId;
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        protected OxCommandId()
        {
        }

        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public OxCommandId(Guid uid) : this(uid, Guid.Empty, null)
        {
        }

        /// <summary>
        /// menuGroup is stored before the empty check, and the base constructor has already
        /// received uid by the time the check throws.
        /// </summary>
        [ReflectionPermission(SecurityAction.Assert, Flags = ReflectionPermissionFlag.MemberAccess)]
        public OxCommandId(Guid uid, Guid menuGroup, ICustomAttributeProvider metaData) : base(uid)
        {
            this.menuGroup = menuGroup;

            if (uid == Guid.Empty)
            {
                throw new OxInvalidCommandIdException("uid is empty");
            }

            _MetaData = metaData;
        }

        #endregion

        /// <summary>
        /// string is the extra accepted type. ExtendCompareTo and ExtendEquals parse it with new
        /// Guid(string), which throws FormatException for text that is not a Guid.
        /// </summary>
        protected override bool ExtendSupportedType(object obj)
        {
            return obj.GetType() == typeof(string);
        }

        protected override int ExtendCompareTo(object obj)
        {
            if (obj is Guid)
            {
                return Id.CompareTo(obj);
            }
            return Id.CompareTo(new Guid((string)obj));
        }

        protected override bool ExtendEquals(object obj)
        {
            if (obj is Guid)
            {
                return Id.Equals(obj);
            }

            return Id.Equals(new Guid((string)obj));
        }

        public Guid MenuGroup
        {
            get
            {
                return menuGroup;
            }
        }

        protected sealed override int DoGetHashCode()
        {
            return Id.GetHashCode();
        }

        protected sealed override string DoToString()
        {
            return Id.ToString();
        }

        protected sealed override bool DoEquals(Guid other)
        {
            return Id.Equals(other);
        }

        protected sealed override int DoCompareTo(Guid other)
        {
            return Id.CompareTo(other);
        }

        private Guid menuGroup;

        public ICustomAttributeProvider MetaData
        {
            get
            {
                return _MetaData;
            }
        }

        private ICustomAttributeProvider _MetaData;
    }
}
