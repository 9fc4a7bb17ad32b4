using System;
using System.ComponentModel;
using System.Xml.Serialization;

using Ox.Framework.Sys.Utils;
using Ox.Sys.Helper;
using Ox.Sys.ModelException;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.OxIO;
using Ox.CommonApplicationServices.Contracts;
using Ox.CommonApplicationServices.ValidatorClasses;
using Ox.CommonApplicationServices.Ressources;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Représente un entité ImageGallery
    /// </summary>
    [Serializable]
    [XmlRoot("ImageGalleryHeader")]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [ServiceValidator(typeof(ImageGalleryValidator))]
    public class ImageGalleryHeaderEntity : ImageGalleryIdEntity, IImageGalleryHeaderEntity,IGetFileObject
    {
        #region Internal Enum
        /// <summary>
        /// Énumeration correspondant aux champs pouvant être modifié(es)
        /// </summary>
        protected internal enum CanModifiedFields
        {
            /// <summary>
            /// These are the values passed to CanModified. In this class the answer does not depend
            /// on which field is asked about.
            /// </summary>
            RefPathFileName, 
            FileName,
            FileImageObject,
        }
        #endregion Internal Enum
        #region variable

		/// <summary>
		/// NonSerialized: after the entity is serialized and read back, this flag is false again,
		/// so the fields become writable again.
		/// </summary>
		[NonSerialized]
        private bool _ByConstructor;

        private CategoryEntity category;
        /// <summary>
        /// Objet représentant la gestion locale de l'image
        /// </summary>
        private FileObject fileImageObject = null;

        private string refPathFileName;

        #endregion

        #region Property

        /// <summary>
        /// Est Vrai si l'entité a été construite par constructeur
        /// </summary>
        protected bool ByConstructor
        {
            get { return _ByConstructor; }
        }

        /// <summary>
        /// Teste si la propriété peut être modifiée.
        /// </summary>
        /// <param name="field">Propriété</param>
        /// <returns>Vrai si c'est ok</returns>
        protected internal virtual bool CanModified(CanModifiedFields field)
        {
            // An entity built from a file, a stream or a URL has read-only file fields. An entity
            // built with the empty constructor can have them set freely.
            return !_ByConstructor;
        }

      

        #endregion

           #region Get/Set ResultValidationImage
        /// <summary>
        /// Représente le résultat contenant les message de l'analyse fichier, si les fichiers sont valide
        /// C'est l'Humain qui appel cette méthode indirectement
        /// </summary>
        /// <returns>Résultat</returns>
        [XmlIgnore]
        public Ox.Sys.JalsaLio.Contracts.IResult ResultValidationImage
        {
            get
            {
                // Returns null when no image object has been loaded, for example after
                // deserialization or after disposal.
                if (fileImageObject != null)
                    return fileImageObject.ResultValidation;
                else
                    return null;
            }
        }
        #endregion Get/Set ResultValidationImage
        #region Get IsValid
        /// <summary>
        /// Est Vrai si il n'y a aucun erreurs
        /// </summary>
        [XmlIgnore]
        public bool IsValidImage
        {
            get { return ((fileImageObject != null) && (fileImageObject.IsValid)); }
        }
        #endregion Get IsValid

        #region Get/Set RefPathFileName
        /// <summary>
        /// Représente le nom du repertoire racine pour les noms de fichiers.
        /// </summary>
        public string RefPathFileName
        {
            get
            {
                return refPathFileName;
            }
            set
            {
                // Throws once the entity was built from an image. The check runs before the stored
                // value is compared.
                if (!CanModified(CanModifiedFields.RefPathFileName))
                    throw new ImageGalleryEntityException(STRUtils.Format(SR.ImageGalleryEntity_PropertyReadonly, "RefPathFileName"));

                // Nothing changes when the new value matches the current one, so the file name is
                // only recalculated on a real change.
                if (!STRUtils.IdemTEXT(refPathFileName , value))
                {
                    refPathFileName = value;
                    // The stored FileName is made relative again against the new root. Because it
                    // goes straight to base.FileName, the override's equality check is skipped.
                    base.FileName = GetPathFileName(base.FileName);
                }
            }
        }
        #endregion Get/Set RefPathFileName

        #region Get/Set FileName
        /// <summary>
        /// Nom du fichier interne
        /// </summary>
        [XmlElement("FileName", IsNullable = false)]
        public override string FileName
        {
            get
            {
                return base.FileName;
            }
            set
            {
                // The name is normalised by GetPathFileName only when it differs from the stored
                // one.
                if (!STRUtils.IdemTEXT(base.FileName, value))
                {
                    base.FileName= GetPathFileName(value);
                }
            }
        }
        /// <summary>
        /// Turns a full path into a name relative to RefPathFileName. For example, with the root
        /// "img" and the path "C:\site\img\a\b.png", this returns "a\b.png". If the root is not
        /// found, a library image uses its Url instead, and any other path is kept as it is. An
        /// empty root or an empty path is returned unchanged.
        /// </summary>
        private string GetPathFileName(string pathFile)
        {
            string fileString = pathFile;
            if (!(STRUtils.IsNullOrEmpty(refPathFileName)) && !(STRUtils.IsNullOrEmpty(fileString)))
            {
                System.Uri uri = InnerProductValidator.CalculateUri(pathFile);
                int lastpos = STRUtils.PosIgnoreCase(pathFile, refPathFileName);
                if ((lastpos >= 0) && uri.IsFile)
                {
                    // Removes everything up to and including the first match of the root, ignoring
                    // case. Separators at the ends are then trimmed.
                    fileString = STRUtils.Delete(pathFile, 0, lastpos + refPathFileName.Length);
                    fileString = STRUtils.TrimSpe(fileString, "/");
                    fileString = STRUtils.TrimSpe(fileString, "\\");
                }
                else if ((fileImageObject != null) && (fileImageObject.SendMode == SendModeStream.Url))
                {
                    fileString = fileImageObject.Url;
                }
                else
                {
                    fileString = pathFile;
                }
            }
            return fileString;
        }
        #endregion Get/Set FileName

       

        /// <summary>
        /// Propriété Category
        /// </summary>
        public CategoryEntity Category
        {
            get
            {
                return category;
            }

            set
            {
                category = value;
            }
        }

        #region Get/Set FileImageObject
        /// <summary>
        /// Objet représentant le chargement local d'une image
        /// </summary>
        protected internal FileObject FileImageObject
        {
            get
            {
                return fileImageObject;
            }
            set
            {
                if (!CanModified(CanModifiedFields.FileImageObject))
                    throw new ImageGalleryEntityException(STRUtils.Format(SR.ImageGalleryEntity_PropertyReadonly,"Image"));

                // The image object already held, if it is a different object, is freed before it
                // is replaced, so the entity owns only one image at a time.
                if (fileImageObject != null && !ReferenceEquals(fileImageObject, value))
                {
                    ClassUtils.FreeObject(fileImageObject);
                }
                this.fileImageObject = null;
                this.fileImageObject = value;

                // Only a library image whose URL has a file extension updates FileName. Any other
                // object leaves FileName as it was.
                if (
                    (this.fileImageObject != null)
                    &&
                    (this.fileImageObject.SendMode == SendModeStream.Url)
                    &&
                    (!STRUtils.IsNullOrEmpty(FilesUtils.ExtractExtFileName(this.fileImageObject.Url)))
                    )
                    base.FileName = GetPathFileName(this.fileImageObject.Url);
                
            }
        }
        #endregion Get/Set FileImageObject
        #region Constructors

        /// <summary>
        /// Constructeur
        /// </summary>
        internal ImageGalleryHeaderEntity()
            : base()
        {
            this._ByConstructor = false;
        }
        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="refPath">RefPathFileName</param>
        /// <param name="file">FileInfo</param>
        internal ImageGalleryHeaderEntity(string refPath,System.IO.FileInfo file)
            : base()
        {
            // Builds the entity from a file on disk, with refPath as the root used to make
            // FileName relative.
            this.InitImageStream(refPath, file); 
        }
        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="fileName">Nom du fichier</param>
        /// <param name="imageStream">Flux de l'image</param>
        internal ImageGalleryHeaderEntity(string fileName, System.IO.Stream imageStream)
            : this(fileName, imageStream, false) 
        {            
        }
        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="fileName">Nom du fichier</param>
        /// <param name="imageStream">Flux de l'image</param>
        /// <param name="leaveToOpen">Laisser le flux ouvert</param>
        internal ImageGalleryHeaderEntity(string fileName, System.IO.Stream imageStream, bool leaveToOpen)
            : base()
        {
            this.InitImageStream(fileName, imageStream, leaveToOpen);
        }
        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="fileInfo">fichier physique, ne peut être utilisé lors d'un postback</param>
        internal ImageGalleryHeaderEntity(System.IO.FileInfo fileInfo)
            : this(fileInfo.FullName,false)
        {
        }
        /// <summary>
        /// Constructeur
        /// </summary>
        /// <param name="fileName">Nom du fichier ou Url</param>
        /// <param name="isURL">Fichier est une URL</param>
        internal ImageGalleryHeaderEntity(string fileName, bool isURL)
            : base()
        {
            if (!isURL)
            {
                // The stream is opened read-only and handed to the image object, with leaveToOpen
                // set to false.
                System.IO.FileStream streamFile = new System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
                this.InitImageStream(fileName, streamFile, false);
            }
            else
            {
                // This goes through the property setter, so CanModified is checked. It passes
                // because _ByConstructor is still false at this point.
                this.FileImageObject = new FileObject(fileName);
                // For a URL, the root is set to the file name taken from the URL.
                refPathFileName = FilesUtils.ExtractFileName(fileName);
            }
        }
        
        #endregion Constructors

       
        /// <summary>
        /// Initialisation a partir d'une Stream
        /// </summary>
        /// <param name="fileName">Nom du fichier</param>
        /// <param name="stream">Stream</param>
        /// <param name="leaveToOpen">Laisser le flux ouvert</param>
        protected void InitImageStream(string fileName, System.IO.Stream stream, bool leaveToOpen)
        {
            if (stream == null)
                new OxArgumentNullException("stream");

            if (string.IsNullOrEmpty(fileName))
                new OxArgumentNullException("fileName");

            // The media type is read from the stream's header bytes, not from the file name. An
            // unknown header is treated as image/gif.
            EnumImageHeader extHeader = ImageHelper.GetImageHeader(stream);
            string contentMediaType = (extHeader== EnumImageHeader.unknown) ? "image/gif" : ImageHelper.GetMediaTypeName(extHeader);
            fileImageObject = new FileObject(stream, contentMediaType, leaveToOpen);
            if (fileImageObject.IsValid)
            {

                string newName = FilesUtils.ExtractFileNameSansExt(fileName);
                fileImageObject.GetDefinitionStreamObject(FindDefinitionStreamObject.Extension);

                // Name is set, without the extension, only when the image is valid. FileName is
                // set in both cases.
                this.Name=newName;
                this.FileName = fileName;
            }
            else
            {
                this.FileName = fileName;
            }

            // The root is cleared after FileName is set. In the FileInfo overload this comes after
            // FileName has already been worked out from refPath.
            refPathFileName = null;
            // Set last, so the property setters called above were still allowed to write.
            _ByConstructor = true;
        }
        /// <summary>
        /// Initialisation a partir d'un File
        /// </summary>
        /// <param name="refPath">RefPathFileName</param>
        /// <param name="file">FileInfo</param>
        protected void InitImageStream(string refPath, System.IO.FileInfo file)
        {
            if (file == null)
                new OxArgumentNullException("file");
            refPathFileName = refPath;
            // FileName is worked out from the root first. The stream overload then assigns
            // FileName again through the property.
            base.FileName = GetPathFileName(file.FullName);
            System.IO.FileStream streamFile = new System.IO.FileStream(file.FullName, System.IO.FileMode.Open, System.IO.FileAccess.Read);
            this.InitImageStream(file.FullName, streamFile, false);
        }
        /// <summary>
        /// Cleanup
        /// </summary>
        protected override void ExpliciteDispose()
        {
            // The image object is freed before the base cleanup runs. The finally block makes sure
            // the base cleanup runs even if freeing fails.
            try
            {
                if (fileImageObject != null)
                {
                    ClassUtils.FreeObject(fileImageObject);
                    fileImageObject = null;
                }
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }
        #region IGetFileObject Members

        IFileObject IGetFileObject.FileObject
        {
            get { return this.FileImageObject; }
        }
        #endregion

        #region IImageGalleryHeaderEntity Members

        /// <summary>
        /// The setter casts to CategoryEntity, so an ICategoryEntity of any other class throws
        /// InvalidCastException.
        /// </summary>
        ICategoryEntity IImageGalleryHeaderEntity.Category { get { return category; } set { category = (CategoryEntity)value; } }
        #endregion
    }
}
