using System;

using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;
using System.ComponentModel;
using Ox.Sys.JalsaLio;
using Ox.Sys.ObjectExtensions;
using Ox.CommonApplicationServices.Contracts;

namespace Ox.CommonApplicationServices
{
    #region Entities

    /// <summary>
    /// Entity for image list id.
    /// </summary>
    [Serializable]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [XmlRoot("ImagesListId")]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class ImagesListIdEntity : ValnetiaEntity, IImagesListIdEntity
    {
        /// <summary>
        /// Needed by XML serialization, which calls the parameterless constructor before filling
        /// properties.
        /// </summary>
        internal ImagesListIdEntity()
        {
        }

        /// <summary>
        /// Sets only the three file names; the item id, SKU and the sizes of derived classes stay
        /// null.
        /// </summary>
        internal ImagesListIdEntity(string ImgFileName, string ThumbnailImgFileName, string ZoomImgFileName)
        {
            this.imgFileName = ImgFileName;
            this.thumbnailImgFileName = ThumbnailImgFileName;
            this.zoomImgFileName = ZoomImgFileName;
        }

        #region Properties

        private string thumbnailImgFileName;
        /// <summary>
        /// Option Name of mini image
        /// </summary>
        public string ThumbnailImgFileName
        {
            get { return thumbnailImgFileName; }
            set { thumbnailImgFileName = value; }
        }

        /// <summary>
        /// Nullable so an image can be sent without being tied to an option item.
        /// </summary>
        private int? itemOxId;
        /// <summary>
        /// Option OxId
        /// </summary>
        public int? ItemOxId
        {
            get { return itemOxId; }
            set { itemOxId = value; }
        }

        private string itemSKU;
        /// <summary>
        /// Option ItemReference
        /// </summary>
        public string ItemSKU
        {
            get { return itemSKU; }
            set { itemSKU = value; }
        }

        private string imgFileName;
        /// <summary>
        /// Option Name of medium image
        /// </summary>
        public string ImgFileName
        {
            get { return imgFileName; }
            set { imgFileName = value; }
        }

        private string zoomImgFileName;
        /// <summary>
        /// Option Name of zoom image
        /// </summary>
        public string ZoomImgFileName
        {
            get { return zoomImgFileName; }
            set { zoomImgFileName = value; }
        }

        #endregion Properties

    }


    /// <summary>
    /// Entity for one image.
    /// </summary>
    [Serializable]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    [XmlRoot("ImagesList")]
    [ProviderMemberNameEntity(typeof(ResourceMemberNameEntity))]
    public class ImagesListEntity : ImagesListIdEntity, IImagesListEntity
    {
        /// <summary>
        /// Inherits the three file names and item keys; this type adds layout and size data.
        /// </summary>
        internal ImagesListEntity()
        {
        }

        #region Properties

        /// <summary>
        /// Null when the image has no parent image.
        /// </summary>
        private int? parentID;
        /// <summary>
        /// Option OxId of father picture
        /// </summary>
        public int? ParentID
        {
            get { return parentID; }
            set { parentID = value; }
        }

        /// <summary>
        /// Width and height are short, so any value above 32767 cannot be stored.
        /// </summary>
        private short? imgWidth;
        /// <summary>
        /// Width of medium image
        /// </summary>
        public short? ImgWidth
        {
            get { return imgWidth; }
            set { imgWidth = value; }
        }

        private short? imgHeight;
        /// <summary>
        /// Height of medium image
        /// </summary>
        public short? ImgHeight
        {
            get { return imgHeight; }
            set { imgHeight = value; }
        }

        /// <summary>
        /// Not nullable: an image with no position set is sent with position 0.
        /// </summary>
        private int position;
        /// <summary>
        /// Position of displaying of images
        /// </summary>
        public int Position
        {
            get { return position; }
            set { position = value; }
        }

        private short? thumbnailImgWidth;
        /// <summary>
        /// Width of mini image
        /// </summary>
        public short? ThumbnailImgWidth
        {
            get { return thumbnailImgWidth; }
            set { thumbnailImgWidth = value; }
       }

        /// <summary>
        /// Nullable byte; the meaning of each value is defined by the service, not here.
        /// </summary>
        private byte? thumbnailChangeMode;
        /// <summary>
        /// Change type of the image
        /// </summary>
        public byte? ThumbnailChangeMode
        {
            get { return thumbnailChangeMode; }
            set { thumbnailChangeMode = value; }
        }
        /// <summary>
        /// Zoom position and size are optional and null unless the service sends them.
        /// </summary>
        private short? zoomPosition;

        /// <summary>
        /// Gets or sets the zoom position.
        /// </summary>
        /// <value>The zoom position.</value>
        public short? ZoomPosition
        {
            get { return zoomPosition; }
            set { zoomPosition = value; }
        }
        private short? zoomWidth;

        /// <summary>
        /// Gets or sets the width of the zoom.
        /// </summary>
        /// <value>The width of the zoom.</value>
        public short? ZoomWidth
        {
            get { return zoomWidth; }
            set { zoomWidth = value; }
        }
        private short? zoomHeight;

        /// <summary>
        /// Gets or sets the height of the zoom.
        /// </summary>
        /// <value>The height of the zoom.</value>
        public short? ZoomHeight
        {
            get { return zoomHeight; }
            set { zoomHeight = value; }
        }

        #endregion Properties

    }

    #endregion Entities

}
