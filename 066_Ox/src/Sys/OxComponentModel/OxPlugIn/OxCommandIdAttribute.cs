/*
 * Holds a command UID and an optional menu group, each kept as the raw string and as a parsed
 * Guid. SetUIDValue and the MenuGroup setter both parse through GetGUID. Only the UID is checked
 * against Guid.Empty, and only when the subclass's AutorisedEmptyUid is false. The parameterless
 * constructor sets no UID, so UId stays null and UidValue Guid.Empty until a subclass calls
 * SetUIDValue.
 */
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    [System.AttributeUsage(System.AttributeTargets.Class | System.AttributeTargets.Struct, Inherited = false, AllowMultiple = false)]
    public abstract class OxCommandIdAttribute : OxBaseAttribute
    {
        System.Guid menuGroupValue = System.Guid.Empty;
        string menuGroup = null;
        string uid;
        System.Guid uidValue;

        #region Constructor

        protected OxCommandIdAttribute()
        {
        }

        protected OxCommandIdAttribute(string uid)
        {
            SetUIDValue(uid);
        }

        #endregion

        #region Method

        protected abstract bool AutorisedEmptyUid { get; }

        public virtual IOxPlugInServices Services
        {
            get { return OxPlugInHelper.PlugInServices; }
        }

        public System.Guid MenuGroupValue
        {
            get { return menuGroupValue; }
        }

        public System.Guid UidValue
        {
            get { return uidValue; }
        }

        /// <summary>
        /// The catch also wraps the OxInvalidCommandIdException thrown for an empty Guid, so every
        /// failure reaches the caller as OxPlugInException with the original as inner exception.
        /// </summary>
        private System.Guid GetGUID(string uid, bool checkValue)
        {
            try
            {
                System.Guid guid = new System.Guid(uid);
                if (checkValue && !AutorisedEmptyUid && guid == System.Guid.Empty)
                    throw new OxInvalidCommandIdException("Uid is empty : " + this.GetType().FullName);

                return guid;
            }
            catch (System.Exception e)
            {
                throw new OxPlugInException("Inavlid GUID : " + uid, e);
            }
        }

        /// <summary>
        /// The raw string is stored before parsing, so when parsing fails UId keeps the rejected
        /// text while UidValue keeps its previous value.
        /// </summary>
        protected void SetUIDValue(string uid)
        {
            if (STRUtils.IsNullOrWhiteSpace(uid))
            {
                throw new OxInvalidCommandIdException("Invalid GUID : " + uid);
            }
            this.uid = uid;
            uidValue = GetGUID(this.uid, true);
        }
        #endregion

        #region Properties

        public string UId
        {
            get { return uid; }
        }

        public string MenuGroup
        {
            get { return menuGroup; }
            // A null or blank value resets menuGroupValue to Guid.Empty; a string that parses to
            // the empty Guid is also accepted, because checkValue is false here.
            set
            {
                menuGroup = value;
                if (STRUtils.IsNullOrWhiteSpace(value))
                {
                    menuGroupValue = System.Guid.Empty;
                    return;
                }
                menuGroupValue = GetGUID(menuGroup, false);
            }
        }

        #endregion
    }

}
