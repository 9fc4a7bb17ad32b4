/*
 * Base image gallery record holding a name, an internal file name and an image URL as plain fields
 * with no checks. FileName and ImageUrl are virtual, and ImageGalleryHeaderEntity overrides
 * FileName to strip its reference folder from paths before storing them through this base
 * property.
 */
using System;
using System.ComponentModel;
using System.Xml.Serialization;

using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;
using Ox.CommonApplicationServices.Contracts;


namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Entité de base manipultation l'entité ImageGallery
    /// </summary>
    [Serializable]
    [XmlRoot("ImageGalleryId")]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [ServiceValidator(typeof(ImageGalleryIdValidator))]
    public class ImageGalleryIdEntity : ValnetiaEntity, IImageGalleryIdEntity
    {
        #region variable
        /// <summary>
        /// All three fields start null; because IsNullable is false on Name and FileName, the XML
        /// serializer omits those elements while they are null.
        /// </summary>
        private string name = null;
        /// <summary>
        /// Read and written directly by the base FileName accessors; overriding setters reach it
        /// only through base.FileName.
        /// </summary>
        private string fileName = null;
        private string imageUrl = null;

        #endregion

        #region Property
        /// <summary>
        /// Get/Set Name
        /// </summary>
        [XmlElement("Name", IsNullable = false)]
        public string Name
        {
            get
            {
                return name;
            }
            set
            {
                name = value;
            }
        } //end property
        /// <summary>
        /// Nom du fichier interne
        /// </summary>
        [XmlElement("FileName",IsNullable=false)]
        public virtual string FileName
        {
            get { return this.fileName; }
            set { this.fileName = value; }
        }
        /// <summary>
        /// image Url
        /// </summary>
        public virtual string ImageUrl
        {
            get { return this.imageUrl; }
            set { this.imageUrl = value; }
        }
        #endregion Property

        #region Constructor
        /// <summary>
        /// Constructeur
        /// </summary>
        internal ImageGalleryIdEntity()
            : base()
        {
        }


        #endregion //end constructor
    }
}
