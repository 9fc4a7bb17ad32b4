/*
 * Declares the disposable file system service that checks, opens, copies, moves and deletes files,
 * and creates, checks and removes folders. Most operations come in families that differ only in
 * how the root is chosen: a FixedPath, a SystemPath, an existing IFolder or a complete path
 * string, each with an optional relative path appended. The GetFile... and GetFolder... methods
 * return an IFile or IFolder for a location, while the OpenFile... methods also require an
 * OpenFileMode. CreateResource builds any reference type that implements IResource, which is the
 * base of both IFile and IFolder.
 */
using System;

namespace SolraDex.AlyCE.Shared.IO
{
    public interface IFileSystem : IDisposable
    {
        TResource CreateResource<TResource>() where TResource : class, IResource;

        Boolean FileExistsFromFixedFolder(FixedPath filePath, String fileName,
            String relativePath = "");

        Boolean FileExistsFromSystemFolder(FixedPath systemFilePath, String fileName,
            String relativePath = "");

        Boolean FileExistsFromFolder(IFolder folder, String fileName, String relativePath = "");

        /// <summary>
        /// Takes only an extension, so the name and its location come from the implementation.
        /// </summary>
        string GetTempName(string extension);

        /// <summary>
        /// silent defaults to true; going by DeleteFile's note, a failure then returns false
        /// instead of throwing, so pass false to get exceptions.
        /// </summary>
        Boolean CopyFile(IFile source, IFile destination, Boolean silent = true);

        /// <summary>
        /// Elimina il file fisicamente sul file system
        /// </summary>
        /// <param name="file">File che si intende eliminare. Non posso essere diverse le proprietà CompleteFileName e FileName</param>
        /// <param name="silent">Indica se sollevare o meno una eccezione in caso di errore</param>
        Boolean DeleteFile(IFile file, Boolean silent = true);

        /// <summary>
        /// createIfNotExists and overWrite default to false, so writing to a missing file or
        /// replacing its content must be asked for explicitly.
        /// </summary>
        IFile OpenFileFromFixedFolder(FileType fileType, FixedPath fixedFilePath, String fileName,
            OpenFileMode fileMode, String relativePath = "", Boolean createIfNotExists = false, Boolean overWrite = false);       

        /// <summary>
        /// Unlike the Open... overloads, fileMode is optional and defaults to Read, and there are
        /// no create or overwrite flags.
        /// </summary>
        IFile GetFileFromFixedFolder(FileType fileType, FixedPath filePath, String fileName,
            String relativePath = "", OpenFileMode fileMode = OpenFileMode.Read);

        IFile OpenFileFromSystemFolder(FileType fileType, SystemPath envFilePath, String fileName,
            OpenFileMode fileMode, String relativePath = "", Boolean createIfNotExists = false, Boolean overWrite = false);

        IFile GetFileFromSystemFolder(FileType fileType, SystemPath envFilePath, String fileName,
            String relativePath = "", OpenFileMode fileMode = OpenFileMode.Read);

        IFile OpenFileFromFolder(FileType fileType, IFolder folder, String fileName, OpenFileMode fileMode,
            String relativePath = "", Boolean createIfNotExists = false, Boolean overWrite = false);

        IFile GetFileFromFolder(FileType fileType, IFolder folder, String fileName,
            String relativePath = "", OpenFileMode fileMode = OpenFileMode.Read);

        IFolder GetFolderFromFixedFolder(FixedPath fixedFilePath, String relativePath = "");

        IFolder GetFolderFromSystemFolder(SystemPath filePath, String relativePath = "");

        IFolder GetFolderFromFolder(IFolder folder, String relativePath = "");

        Boolean FolderExistsFromFixedFolder(FixedPath fixedFilePath, String relativePath = "");

        Boolean FolderExistsFromSystemFolder(FixedPath systemFilePath, String relativePath = "");

        Boolean FolderExistsFromFolder(IFolder folder, String relativePath = "");

        string GetUniqueName();

        IFolder CreateFolderFromFixedFolder(FixedPath fixedFilePath, String folderPath);

        IFolder CreateFolderFromSystemFolder(SystemPath systemFilePath, String folderPath);

        IFolder CreateFolderFromFolder(IFolder folder, String folderPath);

        /// <summary>
        /// recursive defaults to true here and in the other DeleteFolder overloads, so contents are
        /// removed unless false is passed.
        /// </summary>
        Boolean DeleteFolderFromFixedFolder(FixedPath fixedFilePath, String folderPath, Boolean recursive = true);

        Boolean DeleteFolderFromSystemFolder(SystemPath systemFilePath, String folderPath, Boolean recursive = true);

        Boolean DeleteFolderFromFolder(IFolder folder, String folderPath, Boolean recursive = true);

        /// <summary>
        /// The path-string family takes a complete base path plus a folder or relative path in
        /// place of an enum root.
        /// </summary>
        IFolder CreateFolderFromPath(String completePath, String folderPath);

        Boolean DeleteFolderFromPath(String completePath, String folderPath, Boolean recursive = true);

        IFile GetFileFromPath(FileType fileType, String completeFileName,
            String relativePath = "", OpenFileMode openFileMode = OpenFileMode.Read);

        IFolder GetFolderFromPath(String completePath, String relativePath = "");

        IFile OpenFileFromPath(FileType fileType, String completeFileName, OpenFileMode fileMode,
            String relativePath = "", Boolean createIfNotExists = false, Boolean overWrite = false);

        //metodi usati dai batch in automatico
        IFile OpenFileFromSystemFolder_ANSI(SystemPath envFilePath, String fileName, OpenFileMode fileMode,
            String relativePath = "", Boolean createIfNotExists = false, Boolean overWrite = false);
        IFile OpenFileFromFolder_ANSI(IFolder folder, String fileName, OpenFileMode fileMode,
            String relativePath = "", Boolean createIfNotExists = false, Boolean overWrite = false);
        IFile OpenFileFromPath_ANSI(String completeFileName, OpenFileMode fileMode,
            String relativePath = "", Boolean createIfNotExists = false, Boolean overWrite = false);
        /// <summary>
        /// The _ANSI overloads mirror the Open... families but take no FileType argument.
        /// </summary>
        IFile OpenFileFromFixedFolder_ANSI(FixedPath fixedFilePath, String fileName, OpenFileMode fileMode,
            String relativePath = "", Boolean createIfNotExists = false, Boolean overWrite = false);

        /// <summary>
        /// The extension is typed as Object; the TXT variant returns IFileTXT so the encoding can
        /// be set on the result.
        /// </summary>
        IFile GenerateServerTemporaryFile(Object extension);
        IFileTXT GenerateServerTemporaryTxtFile(Object extension);

        /// <summary>
        /// silent defaults to true, as in CopyFile and DeleteFile.
        /// </summary>
        Boolean MoveFile(IFile source, IFile destination, Boolean silent = true);

        Boolean IsWebSGDOn();

        Boolean IsClientResourceUsable();

        String StatusDescription { get; }

        String GetHostName();

        String GetFileLocationDescription(FilesLocation location);

        String GetFixedPathDescription(FixedPath path);

        String GetSystemPathDescription(SystemPath path);

        String[] GetDriveNames();
    }
}
