using System;
using System.IO;

namespace SolraDex.AlyCE.Shared.IO
{
    /// <summary>
    /// Directory handle that is initialised by one of the InitializeFrom... methods before use.
    /// </summary>
    public interface IFolder : IDisposable, IResource
    {
        /// <summary>
        /// Resituisce il valore che specifica se la cartella esiste o meno.
        /// </summary>
        Boolean FolderExists { get; }
        /// <summary>
        /// Restistuisce il nome della cartella.
        /// </summary>
        String FolderName { get; }
        /// <summary>
        /// Restituisce il percorso completo della cartella.
        /// Il metodo CreateRelativePath imposta di default il percorso radice del filesystem sulla proprietà.
        /// </summary>
        String Path { get; }

        /// <summary>
        /// recursive defaults to true, so the contents are removed too.
        /// </summary>
        Boolean DeleteFolder(Boolean recursive = true);
        /// <summary>
        /// Specifica un eventuale percorso relativo iniziale 
        /// da applicare al percorso radice del filesystem in cui si intende eseguire una successiva operazione.
        /// </summary>
        String RelativePath { get; }

        /// <summary>
        /// Inizializza il percorso radice per poter eseguire successivamente 
        /// una qualsiasi operazione sul file system.
        /// </summary>
        void CreateRelativePath();

        /// <summary>
        /// These return counts; the Get...Names methods return full paths.
        /// </summary>
        int FilesCount();
        int SubFoldersCount();

        /// <summary>Restituisce la lista dei file, compreso il loro percorso completo, contenuti nell'oggetto IFolder in esame</summary>
        String[] GetFileNames(String searchPattern= "", SearchOption searchOption = SearchOption.TopDirectoryOnly);

        /// <summary>
        /// Restituisce la lista delle sotto-cartelle, compresi i loro percorsi completi,
        /// contenute nell'oggetto IFolder in esame
        /// </summary>       
        String[] GetSubFolderNames(String searchPattern = "", SearchOption searchOption = SearchOption.TopDirectoryOnly);

        void InitializeFromSystemPath(SystemPath path);

        void InitializeFromFixedPath(FixedPath path);

        /// <summary>
        /// relativePath is appended to path, with an empty string as the default.
        /// </summary>
        void InitializeFromPath(String path, String relativePath = "");
               
        void InitializeFromManualServerPath(String relativePath = "");
    }
}
