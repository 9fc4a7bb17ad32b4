/*
 * Holds a title keyed by a culture name and shows it in property grids as a bracketed string.
 * OxSRTitlePlugIn stores the culture name as the base class Id, compared with
 * StringIdComparerType.All, and keeps the Title as a plain property. Copy and Clone build a new
 * instance with the same pair. SRTitlePlugInConverter renders any IOxSRTitlePlugIn for display and
 * picks the format from whether Id and Title are set.
 */
using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Xml.Serialization;
using Ox.Framework.Sys;
using Ox.Framework.Sys.ComposantModel;
using Ox.Framework.Sys.PRISATROReflection;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    [PRISATRODisplayValueExpandableObjectConverter( "SRTitlePlugIn")]
    [Serializable]
    [TypeConverter( typeof(SRTitlePlugInConverter))]
    [ XmlRoot(ElementName="SRTitle"  , Namespace="" )]
    public sealed class OxSRTitlePlugIn : PRISATROStringIdInstanceComparer<IOxSRTitlePlugIn>
                                            , IOxSRTitlePlugIn
    {
        /// <summary>
        /// Reads culture.Name, so a null culture throws before the base constructor runs.
        /// </summary>
        public OxSRTitlePlugIn(System.Globalization.CultureInfo culture)
            :this ( culture.Name )
        {
        }

        public OxSRTitlePlugIn()
            :base(StringIdComparerType.All)
        {
        }

        public OxSRTitlePlugIn(string cultureName)
            :base ( cultureName , StringIdComparerType.All )
        {

        }

        [Editor("JalsaLio.Design.ApplicationDomain.Loader.OxNameCultureInfoEditor, JalsaLio.Design", typeof(System.Drawing.Design.UITypeEditor))]
        public string CultureName
        {
            get { return Id; }
            // SetId can refuse a new value; that refusal is rethrown as a read-only property
            // error, with the original exception kept as the inner exception.
            set 
            {
                try
                {
                    SetId(value);
                }
                catch (PRISATROSetIdentifInstanceException ex)
                {
                    throw new OxReadOnlyPropertyException( "CultureName is ReadOnly" , ex );
                }
            }
        }

        public string Title { get; set; }

        #region IOxSRTitlePlugIn Membres


        /// <summary>
        /// Returns a new instance rather than this, so later changes to the copy's Title do not
        /// reach the source.
        /// </summary>
        public IOxSRTitlePlugIn Copy()
        {
            return new OxSRTitlePlugIn(CultureName) { Title = this.Title };
        }

        #endregion

        #region ICloneable Membres

        /// <summary>
        /// Delegates to Copy, so Clone and Copy always give the same kind of result.
        /// </summary>
        public object Clone()
        {
            return this.Copy();
        }

        #endregion
    }
    
    [System.Security.Permissions.HostProtection(System.Security.Permissions.SecurityAction.LinkDemand, SharedState = true)]
    internal sealed class SRTitlePlugInConverter : ExpandableObjectConverter
    {
        private const string frmt_ID_Title = "[{0}:{1}]";
        private const string frmt_TitleOrId = "[{0}]";
        private const String frmt_Unknow = "[Not defined]";

        public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
        {
            if ((destinationType == typeof(string)) && (value is IOxSRTitlePlugIn))
            {
                IOxSRTitlePlugIn title = (IOxSRTitlePlugIn)value;
                // There are four cases. No Id with a Title gives [Title], and no Id without a
                // Title gives [Not defined]. An Id with a Title gives [Id:Title], such as
                // [fr-FR:Home], and an Id alone gives [fr-FR].
                if ( title.Id == null )
                {
                    if (!STRUtils.IsNullOrEmpty(title.Title))
                    {
                        return STRUtils.Format(culture , frmt_TitleOrId, title.Title );
                    }
                    return frmt_Unknow;
                }
                if (!STRUtils.IsNullOrEmpty(title.Title))
                {
                    return STRUtils.Format(culture , frmt_ID_Title , title.Id , title.Title);
                }
                else
                {
                    return STRUtils.Format(culture , frmt_TitleOrId , title.Id);
                }
            }
            // Other destination types or values fall back to the expandable-object default.
            return base.ConvertTo(context, culture, value, destinationType);
        }
    }
}
