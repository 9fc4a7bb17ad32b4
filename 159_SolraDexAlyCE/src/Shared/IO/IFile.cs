using System;

namespace SolraDex.AlyCE.Shared.IO
{
    /// <summary>
    /// File handle that is initialised by one of the InitializeFrom... methods and then opened,
    /// read or written; dispose it to release handles.
    /// </summary>
    public interface IFile : IDisposable, IResource
    {
        /// <summary>
        /// Returned as a method, while the other file details are properties.
        /// </summary>
        String FileExtension();
        /// <summary>
        /// Restituisce il nome del file compreso di estensione (se presente).
        /// I metodi Open..., Get..., Delete..., Move... e Copy... impostano questa proprietà come parte dell'inizializzazione dell'oggetto
        /// </summary>
        String FileName { get; }       
        /// <summary>
        /// Restituisce la data di creazione del file sotto forma di stringa nel formato: yyyymmdd
        /// </summary>
        String FileDateTime { get; }
        /// <summary>
        /// Restituisce la dimensione del file, in byte.
        /// </summary>
        Int32 FileSize { get; }
        /// <summary>
        /// Restituisce il percorso completo del file.
        /// I metodi Open..., Get..., Delete..., Move... e Copy... impostano questa proprietà come parte dell'inizializzazione dell'oggetto
        /// </summary>
        String CompleteFileName { get; }
        /// <summary>
        /// Imposta/restituisce il valore che specifica la modalità di scrittura da applicare sul file.
        /// </summary>    
        Boolean OverWrite { get; }
        /// <summary>
        /// Imposta/restituisce il valore che specifica se è permessa o meno la creazione del file.
        /// </summary> 
        Boolean CreateIfNotExists { get; }
        /// <summary>
        /// Imposta/restituisce il valore che specifica la modalità di accesso al file.
        /// </summary>
        OpenFileMode OpenFileMode { get; }
        /// <summary>
        /// Imposta/restituisce il percorso relativo iniziale a partire dal quale eseguire la ricerca del file.
        /// NOTA: il valore è sempre relativo alla root di partenza.
        /// </summary>
        String RelativePath { get; }
        /// <summary>
        /// Restituisce il tipo associato al file.
        /// </summary>
        FileType FileType { get; }
        /// <summary>
        /// Restituisce il percorso radice del server.
        /// </summary>
        String ServerAbsolutePath { get; }
        /// <summary>
        /// Restituisce la cartella di lavoro del thread in cui è in corso l'esecuzione.
        /// </summary>
        String WorkingFolder { get; }
        /// <summary>
        /// Restituisce un riferimento all'oggetto di tipo IFolder associato al file.
        /// Per informazioni sulle proprietà e i vari metodi fare riferimento a: IFolder
        /// </summary>
        IFolder Folder { get; }
        /// <summary>
        /// Crea un file con la modalità di scrittura specificata di default sull'oggetto: OverWrite
        /// </summary>
        void Create();
        /// <summary>
        /// Crea un file con la modalità di scrittura specificata di default sull'oggetto o in base al valore del parametro in input.
        /// </summary>
        void CreateWithOverWrite(bool overWrite);
        /// <summary>
        /// Apre il file in modalità: sola lettura
        /// </summary>
        void OpenForRead();
        /// <summary>
        /// Apre il file in modalità: sola scrittura
        /// </summary>
        void OpenForWrite(Boolean createIfNotExists, Boolean overWrite);
        /// <summary>
        /// Chiude il file, rilasciando i relativi gestori.
        /// </summary>
        void Close();
        /// <summary>
        /// Inizializza un oggetto di tipo IFile per poter eseguire successivamente una qualsiasi operazione sul file.
        /// Il metodo utilizza come percorso radice del filesystem quella indicata dal parametro fixedFilePath.
        /// Per i valori definiti per l'enumerazione fixedFilePath fare riferimento a: FixedPath
        /// </summary>
        /// <param name="path">Tipo di percorso che identifica la radice di partenza: <see cref="FixedPath"/></param>
        /// <param name="fileName">Nome del file compreso di estensione</param>
        /// <param name="relativePath">Specifica un eventuale percorso relativo iniziale                      
        /// a partire dalla radice di partenza.
        /// Il parametro è passato di default ad una stringa vuota
        /// </param>
        /// <param name="openFileMode">
        /// Specifica la modalità di accesso: <see cref="OpenFileMode"/>.
        /// Il parametro è passato di default ad OpenFileMode.Read
        /// </param>
        void InitializeFromFixedFolder(FixedPath path, String fileName, String relativePath = "",
                OpenFileMode openFileMode = OpenFileMode.Read);
        /// <summary>
        /// Inizializza un oggetto di tipo IFile per poter eseguire successivamente 
        /// una qualsiasi operazione sul file.
        /// Il metodo utilizza come percorso radice del filesystem quella restituita 
        /// dalla funzione di sistema associata al parametro in input: fixedFilePath
        /// Per i valori definiti per l'enumerazione fixedFilePath fare riferimento a: SystemPath
        /// </summary>
        /// <param name="path">Tipo di percorso che identifica la radice di partenza: <see cref="SystemPath"/></param>
        /// <param name="fileName">Nome del file compreso di estensione</param>
        /// <param name="relativePath">
        /// Specifica un eventuale percorso relativo iniziale                      
        /// a partire dalla radice di partenza.
        /// Il parametro è passato di default ad una stringa vuota
        /// </param>
        /// <param name="openFileMode">
        /// Specifica la modalità di accesso: <see cref="OpenFileMode"/>.
        /// Il parametro è passato di default ad OpenFileMode.Read
        /// </param>
        void InitializeFromSystemFolder(SystemPath path, String fileName, String relativePath = "",
                OpenFileMode openFileMode = OpenFileMode.Read);
        /// <summary>
        /// Inizializza un oggetto di tipo IFile per poter eseguire successivamente 
        /// una qualsiasi operazione sul file.
        /// Il metodo utilizza come percorso radice del filesystem quella restituita 
        /// dalla proprietà del file locale: ServerVirtualPath che è compresa all'interno
        /// del percorso radice del web server dove è in corso l'esecuzione.
        /// </summary>
        /// <param name="FileName">                      
        /// Nome del file compreso di estensione
        /// </param>
        /// <param name="relativePath">
        /// Specifica un eventuale percorso relativo iniziale                      
        /// a partire dalla radice di partenza.
        /// </param>
        /// <param name="openFileMode">
        /// Specifica la modalità di accesso: <see cref="OpenFileMode"/>.
        /// Il parametro è passato di default ad OpenFileMode.Read
        /// </param>
        void InitializeFromManualServerFolder(String FileName, String relativePath = "",
                OpenFileMode openFileMode = OpenFileMode.Read);

        /// <summary>
        /// serverFilePath is a plain Int32, not an enum, so the valid values are not limited by the
        /// type.
        /// </summary>
        void InitializeFromServerFolder(Int32 serverFilePath, String fileName, 
            String relativePath = "", OpenFileMode openFileMode = OpenFileMode.Read);
        /// <summary>
        /// Inizializza un oggetto di tipo IFile per poter eseguire successivamente una qualsiasi operazione sul file.
        /// Il metodo utilizza come percorso radice del filesystem un riferimento all'oggetto di tipo IFolder in input.
        /// </summary>
        /// <param name="folder">                 
        /// Un riferimento all'oggetto di tipo IFolder associato il percorso del file da inizializzare.
        /// </param>
        /// <param name="fileName">Nome del file compreso di estensione</param>
        /// <param name="relativePath">
        /// Specifica un eventuale percorso relativo iniziale                      
        /// a partire dalla radice di partenza.
        /// Il parametro è passato di default ad una stringa vuota     
        /// </param>
        /// <param name="openFileMode">
        /// Specifica la modalità di accesso: <see cref="OpenFileMode"/>.
        /// Il parametro è passato di default ad OpenFileMode.Read
        /// </param>
        void InitializeFromFolder(IFolder folder, String fileName, 
            String relativePath = "", OpenFileMode openFileMode = OpenFileMode.Read);

        /// <summary>
        /// overWrite defaults to false, so by default an existing destination is not replaced.
        /// </summary>
        void CopyTo(IFile destFile, bool overWrite = false );
    }
}
