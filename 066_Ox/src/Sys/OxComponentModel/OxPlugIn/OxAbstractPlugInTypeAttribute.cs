/*
 * Base for assembly-level attributes that tie a plug-in Type to a command id. Subclasses choose
 * how the id is set: derived from the type through StandardAttributeUtils.GetGuid, given
 * explicitly, or neither. With the parameterless constructor, TypeOfPluIn stays null until a
 * subclass calls SetTypeOfPlugIn.
 */
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    [System.AttributeUsage(System.AttributeTargets.Assembly, AllowMultiple = true)]
    public abstract class OxAbstractPlugInTypeAttribute : OxCommandIdAttribute
    {
        #region Fields
        System.Type typeOfPlugIn;
        #endregion

        #region Méthodes
        /// <summary>
        /// Rejects null, so once a type is set the stored value is never null again.
        /// </summary>
        protected void SetTypeOfPlugIn(System.Type typeOfPlugIn)
        {
            if (typeOfPlugIn == null)
            {
                throw new OxArgumentNullException("typeOfPlugIn");
            }
            this.typeOfPlugIn = typeOfPlugIn;
        }
        #endregion

        #region Constructor
        protected OxAbstractPlugInTypeAttribute()
            : base()
        { }

        /// <summary>
        /// The type is stored before the UID is computed, so a null type fails with
        /// OxArgumentNullException before GetGuid is called.
        /// </summary>
        protected OxAbstractPlugInTypeAttribute(System.Type typeOfPlugIn)
        {
            SetTypeOfPlugIn(typeOfPlugIn);
            SetUIDValue(StandardAttributeUtils.GetGuid(typeOfPlugIn).ToString());
        }

        protected OxAbstractPlugInTypeAttribute(string uid, System.Type typeOfPlugIn)
            : base(uid)
        {
            SetTypeOfPlugIn(typeOfPlugIn);
        }
        #endregion

        #region Properties
        public virtual System.Type TypeOfPluIn
        {
            get { return typeOfPlugIn; }
        }
        #endregion

    }

}
