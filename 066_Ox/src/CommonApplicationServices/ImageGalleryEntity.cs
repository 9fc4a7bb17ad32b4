/*
 * Represents a gallery image whose content is a file object, and decodes a System.Drawing image
 * from that object's stream on first request, then caches it. The cached image lives until the
 * file object is replaced or the entity is disposed, and each of these frees it. Assignment
 * through the gallery interface refuses file objects whose send mode is NotDefined. A serializable
 * exception type is declared alongside for service errors about these entities.
 */
#region using

using System;
using System.Xml;
using System.Xml.Serialization;
using System.ComponentModel;
using System.IO;
using System.Drawing;

using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.OxIO;

#endregion

namespace Ox.CommonApplicationServices
{
    #region Entity

    [Serializable]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [XmlRoot("ImageGallery")]
    [ServiceValidator(typeof(ImageGalleryValidator))]
    public class ImageGalleryEntity : ImageGalleryHeaderEntity, IImageGalleryEntity
    {
        #region Variable

        /// <summary>
        /// Holds the cached decoded image and is left out of binary serialization, so after
        /// deserialization it is null and the getter rebuilds it on demand.
        /// </summary>
        [NonSerialized]
        private Image _ImageInformations;

        #endregion

        #region New

        internal ImageGalleryEntity()
        {
        }

        internal ImageGalleryEntity(string refPath, FileInfo file)
            : base(refPath, file)
        {
        }

        internal ImageGalleryEntity(string fileName, Stream imageStream)
            : base(fileName, imageStream)
        {
        }

        internal ImageGalleryEntity(string fileName, Stream imageStream, bool leaveToOpen)
            : base(fileName, imageStream, leaveToOpen)
        {
        }

        internal ImageGalleryEntity(FileInfo fileInfo)
            : base(fileInfo)
        {
        }

        internal ImageGalleryEntity(string fileName)
            : base(fileName, false)
        {
        }

        #endregion

        #region Properities

        /// <summary>
        /// Image : Content
        /// </summary>
        [XmlElement("MediaContent", IsNullable = false)]
        public FileObject Image
        {
            get { return FileImageObject; }
            set
            {
                // A different file object drops the image decoded from the old one.
                if (!ReferenceEquals(FileImageObject, value))
                {
                    ClassUtils.FreeObject(_ImageInformations);
                    _ImageInformations = null;
                }
                FileImageObject = value;
            }
        }

        /// <summary>
        /// ImageInformations
        /// </summary>
        [XmlIgnore]
        public Image ImageInformations
        {
            get
            {
                // Decodes only once, and only for a present, valid file object; otherwise it
                // returns the cache, which stays null when nothing was decoded.
                if (FileImageObject != null && FileImageObject.IsValid && _ImageInformations == null)
                {
                    // Both flags off skip embedded color management and full image data
                    // validation; the image reads from the file object's stream, so that stream
                    // stays in use while the image is cached.
                    _ImageInformations = System.Drawing.Image.FromStream(FileImageObject.ManagerStream.Flux, false, false);
                }
                return _ImageInformations;
            }
        }

        #endregion

        #region Explicite Dispose

        /// <summary>
        /// Frees the cached image before the base release; the finally block still runs base
        /// cleanup if freeing throws.
        /// </summary>
        protected override void ExpliciteDispose()
        {
            try
            {
                ClassUtils.FreeObject(_ImageInformations);
                _ImageInformations = null;
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }

        #endregion

        #region IImageGalleryEntity Members

        IFileObject IImageGalleryEntity.Image
        {
            get { return Image; }
            set 
            {
                // A null value passes this check and clears the image.
                if (value != null && value.SendMode == SendModeStream.NotDefined)
                    throw new OxArgumentException("Image Url");

                // An IFileObject that is not a FileObject becomes null through this cast.
                Image = value as FileObject; 
            }
        }

        #endregion
    }

    #endregion

    #region Exception

    /// <summary>
    /// The protected serialization constructor lets this exception be rebuilt from serialized data.
    /// </summary>
    [Serializable]
    public class ImageGalleryEntityException :  OxServiceException
    {
        #region New

        public ImageGalleryEntityException()
        {
        }

        public ImageGalleryEntityException(string message)
            : base(message)
        {
        }

        public ImageGalleryEntityException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected ImageGalleryEntityException(
            System.Runtime.Serialization.SerializationInfo info,
            System.Runtime.Serialization.StreamingContext context)
            : base(info, context)
        {
        }
        #endregion
    }

    #endregion
}
