using System;

namespace SolraDex.AlyCE.Shared.IO
{
    /// <summary>
    /// ZIP archive file.
    /// </summary>
    public interface IFileZIP : IFile
    {
        /// <summary>
        /// Aggiunge un file al contenuto di un file compresso in formato ZIP 
        /// In AlyCE viene supportata la compressione ZIP
        /// </summary>
        /// <param name="file"></param>
        void AddFile(IFile file);

        /// <summary>
        /// params lets callers pass several files at once or an array.
        /// </summary>
        void AddFiles(params IFile[] files);

        /// <summary>
        /// Estrae un file all'interno di un file compresso in formato ZIP 
        /// In AlyCE viene supportata la compressione ZIP
        /// </summary>
        /// <param name="fileName">Nome del file da estrarre</param>
        /// <param name="folder">Oggetto IFolder in cui si vuole estrarre il file</param>
        /// <param name="overWrite"></param>
        IFile ExtractFile(string fileName, IFolder folder = null, Boolean overWrite = false);

        /// <summary>
        /// A null folder leaves the destination to the implementation; overWrite is false by
        /// default.
        /// </summary>
        void ExtractAll(IFolder folder = null, Boolean overWrite = false);

        /// <summary>
        /// Restituisce true se il file compresso risulta essere valido, false se invalido o non esistente.
        /// </summary>
        Boolean IsValid();

        /// <summary>
        /// path names the entry inside the archive to rename.
        /// </summary>
        void RenameCompressedFile(String path, string newName);
        /// <summary>
        /// Aggiunge un intera cartella nell'archivio
        /// </summary>
        /// <param name="folder">Nome della cartella con path completo</param>
        Boolean AddFolder(IFolder folder);
    }
}
