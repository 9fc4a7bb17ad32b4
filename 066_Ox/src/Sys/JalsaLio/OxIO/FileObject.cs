// Written from the callers in this part (the original file is missing): the two stream objects
// the entities carry (a file or image, and raw binary content), the reader/writer that checks
// and saves their content by media type, and the pass-through compressor.
using System;
using System.IO;
using System.Xml.Serialization;
using Ox.Framework.Sys.OxIO;
using Ox.Framework.Sys.Utils;
using Ox.Sys.Helper;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Helpers;
using Ox.Sys.ModelException;

namespace Ox.Sys.JalsaLio.OxIO
{
    /// <summary>A stream object holding raw binary content.</summary>
    public interface IBinStreamObject : IStreamObject
    {
    }

    /// <summary>A file (an image, a document) sent as content or as a URL.</summary>
    [Serializable]
    [XmlRoot("FileObject")]
    public class FileObject : StreamObject, IFileObject
    {
        public FileObject()
        {
        }

        /// <summary>A file given by its URL; the media type comes from the server's answer.</summary>
        public FileObject(string url)
            : base(url)
        {
        }

        public FileObject(Stream stream, string mediaType, bool leaveToOpen)
            : base(stream, mediaType, leaveToOpen)
        {
        }

        public FileObject(byte[] bytes, string mediaType)
            : base(bytes, mediaType)
        {
        }

        public override ISymmetricTransformation SymmetricTransformation
        {
            get { return StreamObjectHelpers.TransformationBase64; }
        }

        /// <summary>The reader/writer of the group of the media type (image, application, ...).</summary>
        public override IRWStreamObject RWStreamObject
        {
            get { return new MediaTypeRWStreamObject(MediaTypeRWStreamObject.GroupOf(MediaType)); }
        }

        public override ICompressDecompressStreamObject CompressDecompressStreamObject
        {
            get { return NoCompressStreamObject.Instance; }
        }

        protected override StreamObject NewStreamObject()
        {
            return new FileObject();
        }
    }

    /// <summary>Raw binary content (application/octet-stream unless given).</summary>
    [Serializable]
    [XmlRoot("BinStreamObject")]
    public class BinStreamObject : StreamObject, IBinStreamObject
    {
        public const string OctetStream = "application/octet-stream";

        public BinStreamObject()
        {
        }

        public BinStreamObject(byte[] bytes)
            : base(bytes, OctetStream)
        {
        }

        public BinStreamObject(byte[] bytes, string mediaType)
            : base(bytes, mediaType)
        {
        }

        public BinStreamObject(Stream stream, string mediaType, bool leaveToOpen)
            : base(stream, mediaType, leaveToOpen)
        {
        }

        public override ISymmetricTransformation SymmetricTransformation
        {
            get { return StreamObjectHelpers.TransformationBase64; }
        }

        public override IRWStreamObject RWStreamObject
        {
            get { return new MediaTypeRWStreamObject(MediaTypeRWStreamObject.GroupOf(MediaType)); }
        }

        public override ICompressDecompressStreamObject CompressDecompressStreamObject
        {
            get { return NoCompressStreamObject.Instance; }
        }

        protected override StreamObject NewStreamObject()
        {
            return new BinStreamObject();
        }
    }

    /// <summary>
    /// Checks and saves the content of a stream object of one media type group. An image must
    /// start with the header of a supported image format.
    /// </summary>
    internal sealed class MediaTypeRWStreamObject : IRWStreamObject
    {
        private readonly string group;

        public MediaTypeRWStreamObject(string group)
        {
            this.group = group ?? string.Empty;
        }

        /// <summary>The group of a media type ("image" for "image/png").</summary>
        public static string GroupOf(string mediaType)
        {
            if (STRUtils.IsNullOrEmpty(mediaType))
                return string.Empty;
            int slash = mediaType.IndexOf('/');
            return (slash < 0 ? mediaType : mediaType.Substring(0, slash)).Trim().ToLowerInvariant();
        }

        private bool IsImage
        {
            get { return group == "image"; }
        }

        public string Guid
        {
            get { return "8C1B7E0A-3D0F-4C55-9A55-" + (IsImage ? "000000000001" : "000000000002"); }
        }

        public string MediaTypeGroupName
        {
            get { return group; }
        }

        public string[] SuportedMediaType
        {
            get
            {
                if (!IsImage)
                    return new string[0];
                string[] exts = ImageHelper.GetExtImageSupported();
                string[] types = new string[exts.Length];
                for (int i = 0; i < exts.Length; i++)
                    types[i] = ImageHelper.GetMediaTypeName(ImageHelper.GetImageHeaderByExtFileImg(exts[i]));
                return types;
            }
        }

        public bool IsSupported(string mediaType)
        {
            if (GroupOf(mediaType) != group)
                return false;
            return !IsImage || ImageHelper.GetEnumImageHeaderByMediaTypeName(mediaType) != EnumImageHeader.unknown;
        }

        public bool CanValidate(Stream inStream, IStreamObject streamObject)
        {
            return inStream != null;
        }

        public IResult Validate(Stream inStream, IStreamObject streamObject)
        {
            if (!IsSupported(streamObject.MediaType))
                return ResultServiceHelper.NewError("Unsupported media type: " + streamObject.MediaType);
            if (IsImage && ImageHelper.GetImageHeader(inStream) == EnumImageHeader.unknown)
                return ResultServiceHelper.NewError("The content is not an image of a supported format.");
            return new ResultService();
        }

        public void SaveToStreamToStream(Stream inStream, Stream outStream, IStreamObject streamObject, bool leaveOpenInStream, bool leaveOpenOutStream)
        {
            try
            {
                byte[] bytes = OxIOHelper.ReadStreamToBytes(inStream, true);
                outStream.Write(bytes, 0, bytes.Length);
                outStream.Flush();
            }
            finally
            {
                if (!leaveOpenInStream)
                    inStream.Close();
                if (!leaveOpenOutStream)
                    outStream.Close();
            }
        }

        public void SaveToStreamToFile(Stream inStream, IITCDirInfo dirInfo, string filename, IStreamObject streamObject, bool leaveOpenInStream)
        {
            SaveToStreamToFile(inStream, Path.Combine(dirInfo.DirFullName, filename), streamObject, leaveOpenInStream);
        }

        public void SaveToStreamToFile(Stream inStream, string filename, IStreamObject streamObject, bool leaveOpenInStream)
        {
            SaveToStreamToStream(inStream, new FileStream(filename, FileMode.Create, FileAccess.Write), streamObject, leaveOpenInStream, false);
        }

        public byte[] LoadFromStreamToByte(string filename, IStreamObject streamObject)
        {
            return File.ReadAllBytes(filename);
        }

        public byte[] LoadFromStreamToByte(IITCDirInfo dirInfo, string filename, IStreamObject streamObject)
        {
            return LoadFromStreamToByte(Path.Combine(dirInfo.DirFullName, filename), streamObject);
        }

        public void LoadFromStreamToStream(Stream outStream, IITCDirInfo dirInfo, string filename, IStreamObject streamObject, bool leaveOpenOutStream)
        {
            LoadFromStreamToStream(outStream, Path.Combine(dirInfo.DirFullName, filename), streamObject, leaveOpenOutStream);
        }

        public void LoadFromStreamToStream(Stream outStream, string filename, IStreamObject streamObject, bool leaveOpenOutStream)
        {
            using (FileStream file = new FileStream(filename, FileMode.Open, FileAccess.Read))
                SaveToStreamToStream(file, outStream, streamObject, true, leaveOpenOutStream);
        }

        /// <summary>The media type, or the file extension (with its dot) that goes with the content.</summary>
        public string GetDefinitionStreamObject(Stream stream, IStreamObject streamObject, FindDefinitionStreamObject find)
        {
            if (find == FindDefinitionStreamObject.MediaType)
                return streamObject.MediaType;
            if (IsImage)
            {
                EnumImageHeader header = stream != null ? ImageHelper.GetImageHeader(stream) : ImageHelper.GetEnumImageHeaderByMediaTypeName(streamObject.MediaType);
                return ImageHelper.ExtFileImg(header);
            }
            string mediaType = streamObject.MediaType ?? string.Empty;
            int slash = mediaType.IndexOf('/');
            return "." + (slash < 0 ? "bin" : mediaType.Substring(slash + 1));
        }

        public void Dispose()
        {
        }
    }

    /// <summary>The content is sent as it is.</summary>
    internal sealed class NoCompressStreamObject : ICompressDecompressStreamObject
    {
        internal static readonly NoCompressStreamObject Instance = new NoCompressStreamObject();

        public string Guid
        {
            get { return "8C1B7E0A-3D0F-4C55-9A55-000000000000"; }
        }

        public string CompressMethod
        {
            get { return string.Empty; }
        }

        public byte[] CompressToBytes(Stream inStream, IStreamObject streamObject, bool leaveOpenInStream)
        {
            return Read(inStream, leaveOpenInStream);
        }

        public byte[] DecompressToBytes(Stream inStream, IStreamObject streamObject, bool leaveOpenInStream)
        {
            return Read(inStream, leaveOpenInStream);
        }

        private static byte[] Read(Stream inStream, bool leaveOpenInStream)
        {
            try
            {
                return OxIOHelper.ReadStreamToBytes(inStream, true);
            }
            finally
            {
                if (!leaveOpenInStream)
                    inStream.Close();
            }
        }

        public void Dispose()
        {
        }
    }
}
