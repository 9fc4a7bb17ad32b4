using System;
using System.Text;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.OxIO;
using Ox.Framework.Sys.Interfaces;
using System.IO;
using System.Drawing;
using System.Drawing.Imaging;
using Ox.Sys.Ressources;
using Ox.Sys.ModelException;
using Ox.Sys.JalsaLio.Ressources;
using Ox.Sys.JalsaLio.Extentions;
using Ox.Sys.Network;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils.Conversion;
using Ox.Sys.JalsaLio.Extentions.Impl;

namespace Ox.Sys.Helper
{
    /// <summary>
    /// Outil d'aide à la gestion des images
    /// </summary>
    public static class ImageHelper
    {
        // Private fields...
        private const string cst_HeaderBmp = "BM"; // Windows 3.1x, 95, NT, ... etc BMP
        private const string cst_HeaderGif = "GIF"; // GIF
        private const string cst_HeaderJpeg = "ÿØ"; // JPEG du JFIF (JPEG File Interchange Format)
        /// <summary>
        /// Not const because its value is built from bytes in the static constructor.
        /// </summary>
        private static string cst_HeaderPng; // PNG files, bytes {137, 80, 78, 71}

        /// <summary>
        /// An empty header maps to NotSupported through the default branch of
        /// GetImageHeader(String).
        /// </summary>
        private const string cst_HeaderNotSupported = ""; // Type picture non géré
        private static string[] imageHeaders;

        /// <summary>
        /// extension d'image et de pattern de recherche supportés par l'application
        /// </summary>
        private static string[] _FilesSupported;

        static ImageHelper()
        {
            // Encoding.Default is also used when reading stream headers, so both strings decode
            // the same bytes the same way.
            cst_HeaderPng = Encoding.Default.GetString(new byte[] { 137, 80, 78, 71 });
            // Order sets which prefix wins: the first entry that the 4-byte header starts with is
            // used.
            imageHeaders = new string[]
            {
                cst_HeaderJpeg,
                cst_HeaderGif,
                cst_HeaderPng,
                cst_HeaderGif,
                cst_HeaderBmp
            };
            _FilesSupported = new string[] {
                ".bmp",
                ".gif",
                ".jpeg",
                ".jpg",
                ".png"
            };
        }

        /// <summary>
        /// Permet de déterminer si le nom de fichier est une image supporté par l'application.
        /// </summary>
        /// <param name="fileName">nom de fichier</param>
        /// <returns>null si <paramref name="fileName"/> null ou vide, sinon true/false</returns>
        public static bool? IsImageFileSupported(string fileName)
        {
            // Null means no extension could be found, which is different from an extension that is
            // not supported.
            String ext = FilesUtils.ExtractExtFileName(fileName);
            if (STRUtils.IsNullOrEmpty(ext))
                return null;
            foreach (String e in _FilesSupported)
            {
                // Exact match ignoring case, so ".JPG" is accepted but ".jpgx" is not.
                if (STRUtils.IdemTEXT(e, ext))
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Determine si l'extension de l'image est supportée par l'application
        /// </summary>
        /// <param name="fileName"></param>
        /// <returns></returns>
        public static bool IsImageFileExtSupported(string fileName)
        {
            String ext = FilesUtils.ExtractExtFileName(fileName);
            if (!STRUtils.IsNullOrEmpty(ext))
            {
                foreach (String e in _FilesSupported)
                {
                    // Matches when the extension contains a supported one, so ".jpgx" is accepted
                    // here but rejected by IsImageFileSupported.
                    if (STRUtils.ContainsIgnoreCase(ext, e))
                        return true;
                }
            }
            return false;
        }


        /// <summary>
        /// Détermine si le nom du fichier est une image supporté par l'application.
        /// </summary>
        /// <param name="dir">Répertoire</param>
        /// <param name="namefile">nom du fichier (sans le chemin)</param>
        /// <returns>true si <paramref name="namefile"/> est image supporté sinon false</returns>
        public static bool IsValidImage(IITCDirInfo dir, String namefile)
        {
            return IsValidImage(DirUtils.CompleteDirName(dir.DirFullName) + namefile);
        }

        /// <summary>
        /// Detemine si le fichier est une image supporté par l'application
        /// </summary>
        /// <param name="filePath"></param>
        /// <returns></returns>
        public static bool IsValidImage(String filePath)
        {
            // Test si le fichier à passer existe bel bien !
            if (File.Exists(filePath))
            {
                // On instancie un nouveau filestream dans un using
                // pour blinder l'accès physique et libèrer la ressource rapidement après
                using (FileStream target = new FileStream(filePath, FileMode.Open, FileAccess.Read))
                {
                    // The file is decoded as well, so a known header on bad data still gives
                    // false.
                    return GetImageHeader(target) != EnumImageHeader.NotSupported;
                }
            }
            return false;
        }

        /// <summary>
        /// Obtient les extensions d'images supportés
        /// </summary>
        /// <returns></returns>
        public static string[] GetExtImageSupported()
        {
            // Returns the shared array itself; a caller that changes it changes the list used by
            // every check.
            return _FilesSupported;
        }

        private static String CreateExtensionsString(String[] extensions, String sep)
        {
            if (extensions == null || extensions.Length == 0)
                return null;
            String search = null;
            // Each item but the last gets a separator, for example ".bmp", ".gif" gives
            // "*.bmp;*.gif".
            for (Int32 i = 0; i < extensions.Length - 1; i++)
                search += "*" + extensions[i] + sep;
            return search + "*" + extensions[extensions.Length - 1];
        }

        public static String GetSearchPatternImageSupported()
        {
            return CreateExtensionsString(GetExtImageSupported(), ";");
        }

        public static String GetFilterImageSupported()
        {
            String strExt = CreateExtensionsString(GetExtImageSupported(), ",");
            String filter = CreateExtensionsString(GetExtImageSupported(), ";");
            // Gives a file dialog filter of the form "description(list)|pattern", where the shown
            // list uses commas and the pattern uses semicolons.
            return Ox.Sys.JalsaLio.Ressources.SR.SRFileDialogDescription + "(" + strExt + ")|" + filter;
        }
        /// <summary>
        /// Charge un en-tête à partir du tableau de caractères deliveré
        /// </summary>
        /// <param name="header">Le tableau de caractères contenant l'en-tête de l'image d'une taille de 4 minimum</param>
        /// <returns>Le type de l'en-tête</returns>
        /// <remarks>int not null</remarks>
        public static EnumImageHeader GetImageHeader(String header)
        {
            // The whole string must equal a header, so a 4-character JPEG or BMP header does not
            // match here; the stream path passes the matched prefix instead.
            switch (header)
            {
                case cst_HeaderBmp:
                    return EnumImageHeader.Bmp;
                case cst_HeaderGif:
                    return EnumImageHeader.Gif;
                case cst_HeaderJpeg:
                    return EnumImageHeader.Jpeg;
                case cst_HeaderNotSupported:
                default:
                    // PNG is tested here because its header is not a compile-time constant and
                    // cannot be a case label.
                    if (header == cst_HeaderPng)
                        return EnumImageHeader.Png;
                    break;
            }
            return EnumImageHeader.NotSupported;
        }

        /// <summary>
        /// Obtient l'en-tête d'une image à patir de son type d'en-tête
        /// </summary>
        /// <param name="imageHeader">le type d'en-tête</param>
        /// <returns></returns>
        public static String GetHeader(EnumImageHeader imageHeader)
        {
            switch (imageHeader)
            {
                case EnumImageHeader.Bmp:
                    return cst_HeaderBmp;
                case EnumImageHeader.Gif:
                    return cst_HeaderGif;
                case EnumImageHeader.Jpeg:
                    return cst_HeaderJpeg;
                case EnumImageHeader.Png:
                    return cst_HeaderPng;
                case EnumImageHeader.NotSupported:
                default:
                    throw new EnumImageHeaderException(STRUtils.Format(Ox.Sys.Ressources.SR.EnumImageHeaderException, imageHeader));
            }
        }


        /// <summary>
        /// Obtient l'extension de fichier correspondant à un en-tête d'image
        /// </summary>
        /// <param name="imageHeader"></param>
        /// <returns></returns>
        public static String ExtFileImg(EnumImageHeader imageHeader)
        {
            switch (imageHeader)
            {
                case EnumImageHeader.Bmp:
                    return ".bmp";
                case EnumImageHeader.Gif:
                    return ".gif";
                case EnumImageHeader.Jpeg:
                    return ".jpg";
                case EnumImageHeader.Png:
                    return ".png";
                case EnumImageHeader.NotSupported:
                default:
                    throw new ImageNotSupportedException(STRUtils.Format(Ox.Sys.Ressources.SR.ImageNotSupportedException, imageHeader));
            }
        }

        /// <summary>
        /// Obtient le type de l'image associée au nom de fichier
        /// </summary>
        /// <param name="fileName">nom du fichier simple</param>
        /// <returns><see cref="EnumImageHeader"/></returns>
        public static EnumImageHeader GetImageHeaderByFileName(String fileName)
        {
            return GetImageHeaderByExtFileImg(FilesUtils.ExtractExtFileName(fileName));
        }

        /// <summary>
        /// Obtient le type de l'image associée à une extension
        /// </summary>
        /// <param name="extFile">extension du fichier</param>
        /// <returns><see cref="EnumImageHeader"/></returns>
        public static EnumImageHeader GetImageHeaderByExtFileImg(String extFile)
        {
            if (STRUtils.IsNullOrEmpty(extFile))
                return EnumImageHeader.NotSupported;
            switch (STRUtils.LowerCase(extFile))
            {
                case ".bmp":
                    return EnumImageHeader.Bmp;
                case ".gif":
                    return EnumImageHeader.Gif;
                case ".jpeg":
                case ".jpg":
                    return EnumImageHeader.Jpeg;
                case ".png":
                    return EnumImageHeader.Png;
                default:
                    return EnumImageHeader.NotSupported;
            }
        }

        /// <summary>
        /// Charge l'en-tête d'une image à partir d'un flux contenant une image
        /// </summary>
        /// <param name="imgStream">flux contenenat une image à tester</param>
        /// <param name="image">Contenu de l'image chargé</param>
        /// <returns>Le type de l'en-tête cpncernant l'image chargée</returns>
        /// <exception cref="Ox.Sys.JalsaLio.OxIO.IOHelperWriteStreamException">
        /// <paramref name="imgStream"/> non support du seek
        /// </exception>
        public static EnumImageHeader GetImageHeader(Stream imgStream, ref Image image)
        {
            // Seeking is required because the start is read and then the position is restored;
            // this is checked before the null test, so a null stream throws on this line.
            if (!imgStream.CanSeek)
                throw new Ox.Sys.JalsaLio.OxIO.IOHelperWriteStreamException(
                     STRUtils.Format(Ox.Sys.JalsaLio.Ressources.SR.IOHelper_UnauthorizedSeeking, imgStream.GetType().Name));
            Boolean match = false;
            EnumImageHeader isSupported = EnumImageHeader.NotSupported;

            // check parameters
            if (imgStream != null && imgStream.Length > 0)
            {
                byte[] temp = new byte[4];
                long position = imgStream.Position;
                // The header is always read from offset 0, whatever the current position.
                imgStream.Position = 0;

                // copy an 4 first bytes
                imgStream.Read(temp, 0, temp.Length);

                // restore original position
                imgStream.Position = position;
                //
                String header = STRUtils.ByteToString(temp, Encoding.Default);
                // GIF appears twice in the table; the second entry is never reached because the
                // first already matches.
                for (Int32 i = 0; !match && i < imageHeaders.Length; i++)
                {
                    String img = imageHeaders[i];
                    match = header.StartsWith(img);
                    if (match)
                        isSupported = GetImageHeader(img);
                }
                // The header alone is not enough; data that cannot be decoded is reported as
                // NotSupported.
                try
                {
                    // The image is read from the restored position, not from offset 0. It is left
                    // in the ref parameter even when the header matched nothing.
                    image = Image.FromStream(imgStream, false, false);
                }
                catch
                {
                    isSupported = EnumImageHeader.NotSupported;
                }
            }
            return isSupported;
        }

        /// <summary>
        /// Charge l'en-tête d'une image à partir d'un flux contenant une image
        /// </summary>
        /// <param name="imgStream">flux contenenat une image à tester</param>
        /// <returns>Le type de l'en-tête cpncernant l'image chargée</returns>
        public static EnumImageHeader GetImageHeader(Stream imgStream)
        {
            // The image is only used for validation, so it is always disposed, even when an
            // exception is thrown.
            Image image = null;
            try
            {
                return GetImageHeader(imgStream, ref image);
            }
            finally
            {
                if (image != null)
                {
                    image.Dispose();
                    image = null;
                }
            }
        }

        /// <summary>
        /// Outil permettant d'obtenir le type de l'image associé au Media Type Name
        /// </summary>
        /// <param name="mediatype">Media Type Name</param>
        /// <returns>Type d'image</returns>
        public static EnumImageHeader GetEnumImageHeaderByMediaTypeName(String mediatype)
        {
            // Throws on a null media type; the value is trimmed and compared ignoring case, and
            // "image/jpg" is accepted as well.
            switch (mediatype.ToLowerInvariant().Trim())
            {
                case "image/bmp":
                    return EnumImageHeader.Bmp;
                case "image/gif":
                    return EnumImageHeader.Gif;
                case "image/png":
                    return EnumImageHeader.Png;
                case "image/jpeg":
                case "image/jpg":
                    return EnumImageHeader.Jpeg;
                default:
                    break;
            }
            return EnumImageHeader.NotSupported;
        }

        /// <summary>
        /// Obtient le media type name associé à une extension d'image
        /// </summary>
        /// <param name="imageHeader">ext</param>
        /// <returns>media type name</returns>
        /// <seealso cref="EnumImageHeader"/>
        /// <seealso cref="GetExtImageSupported"/>
        public static String GetMediaTypeName(EnumImageHeader imageHeader)
        {
            switch (imageHeader)
            {
                case EnumImageHeader.Bmp:
                    return "image/bmp";
                case EnumImageHeader.Gif:
                    return "image/gif";
                case EnumImageHeader.Jpeg:
                    return "image/jpeg";
                case EnumImageHeader.Png:
                    return "image/png";
                case EnumImageHeader.NotSupported:
                default:
                    // Returns an empty string instead of throwing, unlike GetHeader and
                    // GetImageFormat.
                    return String.Empty;
            }
        }

        /// <summary>
        /// Obtient le format de l'image  à partir du Media Type Name
        /// </summary>
        /// <param name="mediaTypeName"></param>
        /// <returns></returns>
        /// <exception cref="ImageNotSupportedException">media type non supporté</exception>
        public static ImageFormat GetImageFormatByMediaTypeName(String mediaTypeName)
        {
            // Unlike GetEnumImageHeaderByMediaTypeName, "image/jpg" throws here.
            switch (mediaTypeName.ToLowerInvariant().Trim())
            {
                case "image/bmp":
                    return ImageFormat.Bmp;
                case "image/gif":
                    return ImageFormat.Gif;
                case "image/png":
                    return ImageFormat.Png;
                case "image/jpeg":
                    return ImageFormat.Jpeg;
                default:
                    throw new ImageNotSupportedException(STRUtils.Format(Ox.Sys.Ressources.SR.ImageNotSupportedException, mediaTypeName));
            }
        }
        /// <summary>
        /// Obtient le format d'une image.
        /// </summary>
        /// <param name="imageHeader">type d'image</param>
        /// <returns>format .Net associé</returns>
        /// <exception cref="ImageNotSupportedException">format <paramref name="imageHeader"/> non supporté</exception>
        public static ImageFormat GetImageFormat(EnumImageHeader imageHeader)
        {
            switch (imageHeader)
            {
                case EnumImageHeader.Bmp:
                    return ImageFormat.Bmp;
                case EnumImageHeader.Gif:
                    return ImageFormat.Gif;
                case EnumImageHeader.Jpeg:
                    return ImageFormat.Jpeg;
                case EnumImageHeader.Png:
                    return ImageFormat.Png;
                case EnumImageHeader.NotSupported:
                default:
                    throw new ImageNotSupportedException(STRUtils.Format(Ox.Sys.Ressources.SR.ImageNotSupportedException, imageHeader));
            }
        }


        public static Image ImageInformations(System.IO.Stream stream, bool useEmbeddedColorManagement)
        {
            return ImageInformations(stream, useEmbeddedColorManagement, false);
        }
        public static Image ImageInformations(System.IO.Stream stream)
        {
            return ImageInformations(stream, false, false);
        }
        public static Image ImageInformations(System.IO.Stream stream, bool useEmbeddedColorManagement, bool validateImageData)
        {
            if (stream == null)
                throw new OxArgumentNullException("stream");
            return Image.FromStream(stream, useEmbeddedColorManagement, validateImageData);
        }
    }
}
