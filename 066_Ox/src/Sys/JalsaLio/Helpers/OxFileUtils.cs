/*
 * Checks that files exist and opens file streams, with failures reported as IDataResult values.
 * FilesExits gives one result per requested file. The stream getters all go through
 * InnerGetFileStream, which opens through FilesUtils and turns a failure into an error result.
 * GetSRMessageError maps the failure kind to a resource message or throws for argument and
 * unexpected kinds. The temp variants place the file in the system temp directory, and their
 * parameterless overloads name it from the current date and time, opening it with Create and
 * ReadWrite.
 */
using System.IO;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Ressources;

namespace Ox.Sys.JalsaLio.Helpers
{
    public static class OxFileUtils
    {
        /// <summary>
        /// The results come back in the same order as files, one per entry. Each file name is
        /// appended to path after DirUtils.CompleteDirName normalizes it, and an empty files array
        /// gives an empty array.
        /// </summary>
        public static IResult[] FilesExits(string path, params string[] files)
        {
            System.Collections.Generic.List<IResult> ret = new System.Collections.Generic.List<IResult>(files.Length);

            foreach (string file in files)
            {
                if (!FilesUtils.Exists(DirUtils.CompleteDirName(path) + file))
                    ret.Add(ResultServiceHelper.NewError(file + " not exist"));
                else
                    ret.Add(ResultServiceHelper.NewResultOK(file + " exist"));
            }

            return ret.ToArray();
        }

        /// <summary>
        /// GS is FileStream or Stream in every caller here, so the cast through object of the
        /// FileStream always succeeds.
        /// </summary>
        private static IDataResult<GS> InnerGetFileStream<GS>(string pathFilename, FileMode mode, FileAccess acess) where GS : Stream
        {
            using (GetFileStream fileSTD = FilesUtils.NewFileStream(pathFilename, mode, acess, true))
                if (!fileSTD.IsError)
                    return new DataResultService<GS>((GS)(object)fileSTD.FileStream);
                else
                    return new DataResultService<GS>(null, 500, STRUtils.Format(GetSRMessageError(fileSTD.ErrorType, fileSTD.Error), pathFilename), fileSTD.Error);
        }

        public static string GetTempFileName()
        {
            // Builds a path in the temp directory named from the current date and time. Nothing is
            // created on disk.
            return DirUtils.CompleteDirName(Path.GetTempPath()) + DateUtils.NowTemplateDateTimeFileLong();
        }

        public static string GetSRMessageError(ErrorFileMode errorMode, System.Exception error)
        {
            string msg = null;

            switch (errorMode)
            {
                // A null or empty path is treated as a caller error and thrown as an argument
                // exception, not returned as a result.
                case ErrorFileMode.PathFileNull:
                    throw new Sys.ModelException.OxArgumentNullException("fileName", error);
                case ErrorFileMode.PathFileEmpty:
                    throw new Sys.ModelException.OxArgumentException("fileName", error);
                case ErrorFileMode.PathFileNotSupported:
                    msg = SR.PathFileNotSupported;
                    break;
                case ErrorFileMode.FileNotFound:
                    msg = SR.FileNotFound;
                    break;
                case ErrorFileMode.DirectoryNotFound:
                    msg = SR.DirectoryNotFound;
                    break;
                case ErrorFileMode.UnauthorizedAccess:
                    msg = SR.UnauthorizedAccess;
                    break;
                case ErrorFileMode.SecurityError:
                    msg = SR.SecurityError;
                    break;
                case ErrorFileMode.PathTooLong:
                    msg = SR.PathTooLong;
                    break;
                case ErrorFileMode.IOError:
                    msg = SR.IOError;
                    break;

                // Kinds with no message here, including FileAlreadyExists and FileModeError, throw
                // OxTechnicalException carrying the kind's name.
                case ErrorFileMode.None:
                case ErrorFileMode.FileAlreadyExists:
                case ErrorFileMode.FileModeError:
                case ErrorFileMode.Unknow:
                default:
                    throw new Sys.ModelException.OxTechnicalException(errorMode.ToString());
            }

            return msg;
        }

        #region File

        public static IDataResult<FileStream> GetTempFileStream()
        {
            return GetTempFileStream(DateUtils.NowTemplateDateTimeFileLong(), System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite);
        }

        public static IDataResult<FileStream> GetTempFileStream(string filename, FileMode mode, FileAccess acess)
        {
            // Only the part of filename returned by FilesUtils.ExtractFileName is used, appended
            // to the temp directory.
            return InnerGetFileStream<FileStream>(DirUtils.CompleteDirName(Path.GetTempPath()) + FilesUtils.ExtractFileName(filename), mode, acess);
        }

        public static IDataResult<FileStream> GetFileStream(string pathFilename, FileMode mode, FileAccess acess)
        {
            return InnerGetFileStream<FileStream>(pathFilename, mode, acess);
        }

        #endregion

        #region Stream

        public static IDataResult<Stream> GetTempStream()
        {
            return GetTempStream(DateUtils.NowTemplateDateTimeFileLong(), System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite);
        }

        public static IDataResult<Stream> GetTempStream(string filename, FileMode mode, FileAccess acess)
        {
            // Same as GetTempFileStream, but the stream is returned typed as Stream.
            return InnerGetFileStream<Stream>(DirUtils.CompleteDirName(Path.GetTempPath()) + FilesUtils.ExtractFileName(filename), mode, acess);
        }

        public static IDataResult<Stream> GetStream(string pathFilename, FileMode mode, FileAccess acess)
        {
            return InnerGetFileStream<Stream>(pathFilename, mode, acess);
        }

        #endregion

    }
}
