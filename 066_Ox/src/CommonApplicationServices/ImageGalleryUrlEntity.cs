/*
 * An XML-serializable gallery entry identified by a URL instead of a file name. Its Url property
 * reads from and replaces the inherited FileImageObject, while the overridden FileName is kept out
 * of XML so that only the Url element is written. The ServiceValidator attribute names
 * ImageGalleryUrlValidator for this type.
 */
using System;
using System.Xml.Serialization;
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.Messages.Error.Application;
using Ox.Sys.JalsaLio.OxIO;

namespace Ox.CommonApplicationServices
{
  [Serializable]
  [System.ComponentModel.TypeConverter(typeof(System.ComponentModel.ExpandableObjectConverter))]
  [XmlRoot("ImageGalleryUrl")]
  [ServiceValidator(typeof(ImageGalleryUrlValidator))]
  public class ImageGalleryUrlEntity : ImageGalleryHeaderEntity, IImageGalleryUrlEntity, IValnetiaEntity
  {
    #region [===================================< Ossessing >======================================]
    internal ImageGalleryUrlEntity()
    {
    }
    internal ImageGalleryUrlEntity(string url)
      : base(url, true)
    {
    }
    #endregion

    #region [====================================< Dessessing >====================================]    
    /// <summary>
    /// XmlIgnore keeps FileName out of serialized output, and sealed stops subclasses from
    /// overriding it further.
    /// </summary>
    [XmlIgnore]
    public sealed override string FileName
    {
      get { return base.FileName; }
      set { base.FileName = value; }
    }
    #endregion

    #region [====================================< Url (Public) >=================================]
    [XmlElement("Url", IsNullable = false)]
    public string Url
    {
      get
      {
        // Returns null when no FileImageObject is attached.
        if (FileImageObject == null)
        {
          return null;
        }
        return FileImageObject.Url;
      }
      set
      {
        // A new FileObject is built only when STRUtils.IdemTEXT says the value differs from
        // FileName; otherwise the existing object is kept.
        if (!STRUtils.IdemTEXT(FileName,value))
          FileImageObject = new FileObject(value);
      }
    }
    #endregion

  } // End of 1 class 'ImageGalleryUrlEntity'
} // End of namespace 'Ox.CommonApplicationServices'
