/*
 * Backs a dialog for browsing server folders and picking either a folder or a file to open or
 * save. Initialize sets the mode flags, the filter list and an optional parent path, then sets
 * CurrentPath; every change to CurrentPath or SearchText rebuilds FileSystemData as a list of row
 * dictionaries keyed by the column-name constants. Selecting a row copies its name into
 * FolderFileName. Navigate and GoBack move CurrentPath down or up, and Export checks CanExport
 * before closing, asking for confirmation when a save would reuse an existing file name.
 * TakeDataForCallerProgram builds the returned path, made relative to ParentPath when one was
 * given.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Execution;
using SolraDex.AlyCE.Shared.IO;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Extensions;
using static SolraDex.AlyCE.UI.Common.Components.Controls.TMSMessageBox;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Common.ViewModels;
using Message = SolraDex.AlyCE.Common.Messages.Message;

namespace SolraDex.AlyCE.UI.Components
{
    /// <summary>
    /// Holds the dialog state. Grid rows are Dictionary&lt;string, object&gt; instances built here,
    /// so every cast of IRow.GetContent() to that type relies on the rows coming from the grid
    /// builders below.
    /// </summary>
    internal class TMSEditPathServerDialogViewModel : BaseViewModel
    {
        /// <summary>
        /// The five column constants are the keys of each row dictionary. Folder and drive rows
        /// only carry image, name and, in file mode, the folder flag, so only those keys can be
        /// read from every row.
        /// </summary>
        internal const string ImageColName = "ImageColName";
        internal const string NameColName = "NameColName";
        internal const string LastEditColName = "LastEditColName";
        internal const string SizeColName = "SizeColName";
        internal const string IsFolderColName = "IsFolderColName";
        /// <summary>
        /// Returned by TakeDataForCallerProgram, and by GetCurrentPathFileName, when there is
        /// neither a path nor a file name to hand back.
        /// </summary>
        internal const string NullValue = "CurrentPathNullValue";
        private string _currentPath;
        private string _searchText;
        private IData _fileSystemData;
        private string _filters;
        private IRow _folderFileSelected;
        private string _folderFileName;

        #region ctor

        public TMSEditPathServerDialogViewModel(IUIService service)
            : base(service)
        {
        }

        #endregion

        #region CanGoBack

        /// <summary>
        /// Returns false at the drive list, where CurrentPath is empty. In absolute mode it returns
        /// true from any folder. In relative mode it stops at the parent: with ParentPath
        /// "C:\Data\", CurrentPath "C:\Data" is contained in it, so the result is false.
        /// </summary>
        public bool CanGoBack()
        {
            if (string.IsNullOrEmpty(CurrentPath))
                return false;

            if (!IsRelative)
                return true;

            return !ParentPath.Contains(CurrentPath);
        }

        #endregion

        #region GoBack

        public void GoBack()
        {
            string prevValue = GetPreviousPath();
            CurrentPath = prevValue;
        }

        /// <summary>
        /// Cuts the last segment off CurrentPath but keeps the root slash. "C:\" gives null, which
        /// is the drive list. "C:\A\" has two slashes, so it gives "C:\". "C:\A\B\" gives "C:\A".
        /// "C:\A" has one slash, so it gives "C:\". "C:\A\B" gives "C:\A".
        /// </summary>
        private string GetPreviousPath()
        {
            if (string.IsNullOrEmpty(CurrentPath))
                return null;

            int number = CurrentPath.Count(x => x == '\\');
            int indexLastSlash = CurrentPath.LastIndexOf('\\');
            bool lastSlash = indexLastSlash == CurrentPath.Length - 1;
            if (number == 1 && lastSlash)
                return null;

            if (lastSlash)
            {
                string removedLastSlashValue = CurrentPath.Substring(0, indexLastSlash);

                int indexPrevSlash = removedLastSlashValue.LastIndexOf("\\");
                // With exactly two slashes the path is a root folder such as "C:\A\", so the slash
                // after the drive is kept to give "C:\", not "C:".
                return removedLastSlashValue.Substring(0, number == 2 ? indexPrevSlash + 1 : indexPrevSlash);
            }

            if (number == 1)
                return CurrentPath.Substring(0, indexLastSlash + 1);

            return CurrentPath.Substring(0, indexLastSlash);
        }

        #endregion

        #region CurrentPath

        public string CurrentPath
        {
            get { return _currentPath; }
            // Clears the search before loading the new folder so that the old filter text does not
            // hide its entries. Clearing a non-empty search rebuilds the grid once in the
            // SearchText setter, and this setter then rebuilds it again for the new path.
            set
            {
                if (Equals(_currentPath, value))
                    return;

                _currentPath = value;
                SearchText = null;

                NotifyPropertyChanged("CurrentPath", false);

                // Builds the grid only after CurrentPath is stored, because the grid builders read
                // CurrentPath.
                FileSystemData = GetFileSystemData();
            }
        }

        #endregion

        #region InitialFileName

        /// <summary>
        /// Write-only helper used by Initialize. It preselects the row whose name matches exactly,
        /// case-sensitive. Selecting that row also fills FolderFileName through the
        /// FolderFileSelected setter. When nothing matches, a save dialog still proposes the name
        /// in the text box, while an open dialog leaves the name empty.
        /// </summary>
        private string InitialFileName
        {
            set
            {
                if (string.IsNullOrEmpty(value) || FileSystemData == null)
                    return;

                var rows = FileSystemData.GetAllRows();
                if (rows == null || !rows.Any())
                {
                    if (!IsOpenDialog)
                    {
                        FolderFileName = value;
                    }
                    return;
                }

                foreach (var row in rows)
                {
                    if (string.Equals(Convert.ToString(((Dictionary<string, object>)row.GetContent())[NameColName]), value))
                    {
                        FolderFileSelected = row;
                        return;
                    }
                }

                FolderFileSelected = null;
                if (!IsOpenDialog)
                {
                    FolderFileName = value;
                }
            }
        }

        #endregion

        #region SearchText

        /// <summary>
        /// Filters the current grid: every change rebuilds FileSystemData through CheckFilter,
        /// which does a case-insensitive substring match on names.
        /// </summary>
        public string SearchText
        {
            get { return _searchText; }
            set
            {
                if (Equals(_searchText, value))
                    return;

                _searchText = value;

                NotifyPropertyChanged("SearchText", false);

                FileSystemData = GetFileSystemData();
            }
        }

        #endregion

        #region FileSystemData

        public IData FileSystemData
        {
            get { return _fileSystemData; }
            set
            {
                if (Equals(_fileSystemData, value))
                    return;

                _fileSystemData = value;

                NotifyPropertyChanged("FileSystemData", false);
            }
        }

        #endregion

        #region IsFolder

        private bool IsFolder { get; set; }

        #endregion

        #region IsOpenDialog

        private bool IsOpenDialog { get; set; }

        #endregion

        #region InitialPath

        private string InitialPath { get; set; }

        #endregion

        #region Filters

        /// <summary>
        /// Raises a change for ExtensionFileName as well, because that text is computed from
        /// Filters.
        /// </summary>
        private string Filters
        {
            get { return _filters; }
            set
            {
                _filters = value;

                NotifyPropertyChanged("Filters", false);
                NotifyPropertyChanged(ToProperty((o) => o.ExtensionFileName), false);
            }
        }

        #endregion

        #region ParentPath

        private string ParentPath { get; set; }

        #endregion

        #region IsRelative

        private bool IsRelative
        {
            get { return !string.IsNullOrEmpty(ParentPath); }
        }

        #endregion

        #region Initialize

        /// <summary>
        /// The order matters. IsFolder, IsOpenDialog and Filters must be set before CurrentPath,
        /// because the CurrentPath setter builds the grid from them. InitialFileName must come
        /// last, because it searches the rows just built. A null initial path becomes empty, so the
        /// dialog opens on the drive list.
        /// </summary>
        internal void Initialize(bool isFolder, bool isOpenDialog, string initialPath, string initialFileName, string filters, string parentPath)
        {
            IsFolder = isFolder;
            IsOpenDialog = isOpenDialog;
            InitialPath = initialPath;
            Filters = filters;
            ParentPath = parentPath;

            // Relative mode has to start at a real folder under ParentPath; otherwise the relative
            // result cannot be computed.
            if (IsRelative && string.IsNullOrEmpty(initialPath))
                throw new InvalidOperationException("Cannot handle relative path without an initial path");

            CurrentPath = InitialPath ?? string.Empty;
            InitialFileName = initialFileName;
        }

        #endregion

        #region GetFileSystemData

        private IData GetFileSystemData()
        {
            if (IsFolder)
            {
                return GetFolderGridData();
            }

            return GetFileGridData();
        }

        #endregion

        #region GetFolderGridData

        /// <summary>
        /// An empty CurrentPath means the top level, so drive names are listed instead of folder
        /// contents.
        /// </summary>
        private IData GetFolderGridData()
        {
            IList<Dictionary<string, object>> parsedFileSystem = new List<Dictionary<string, object>>();

            if (string.IsNullOrEmpty(CurrentPath))
            {
                foreach (string driveName in FrameworkServices.FileSystem.GetDriveNames())
                {
                    if (CheckFilter(driveName))
                    {
                        var row = new Dictionary<string, object>();
                        // Image "0" is used for drive and folder rows and "1" for file rows.
                        row.Add(ImageColName, "0");
                        row.Add(NameColName, driveName);
                        parsedFileSystem.Add(row);
                    }
                }

                return new DataGeneric(parsedFileSystem);
            }

            return GetFolderGrid();
        }

        #endregion

        #region CheckFilter

        /// <summary>
        /// Empty search text or an empty name lets the entry through. For example, "Reports" passes
        /// the search "rep" because both sides are lowercased.
        /// </summary>
        private bool CheckFilter(string folderFileName)
        {
            if (string.IsNullOrEmpty(SearchText) || string.IsNullOrEmpty(folderFileName))
                return true;

            return folderFileName.ToLower().Contains(SearchText.ToLower());
        }

        #endregion

        #region GetFolderGrid

        /// <summary>
        /// A folder that does not exist yields an empty grid and a warning, not an exception. Only
        /// direct subfolders are listed.
        /// </summary>
        private IData GetFolderGrid()
        {
            IList<Dictionary<string, object>> parsedFileSystem = new List<Dictionary<string, object>>();

            IFolder folder = FrameworkServices.FileSystem.CreateResource<IFolder>();
            folder.InitializeFromManualServerPath(CurrentPath);
            if (!folder.FolderExists)
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn(string.Format("Input folder '{0}' do not exists", folder.FolderName));
                }
                return new DataGeneric(parsedFileSystem);
            }

            {
                // This "\" row stands for the current folder itself and is never filtered by the
                // search. HandleFolderNavigate ignores it, and TakeDataForCallerProgram treats a
                // "\" name as the current folder.
                var row = new Dictionary<string, object>();
                row.Add(ImageColName, "0");
                row.Add(NameColName, @"\");
                parsedFileSystem.Add(row);
            }

            string[] folders = folder.GetSubFolderNames("", SearchOption.TopDirectoryOnly);
            foreach (string subFolderName in folders)
            {
                if (CheckFilter(subFolderName))
                {
                    var row = new Dictionary<string, object>();
                    row.Add(ImageColName, "0");
                    row.Add(NameColName, subFolderName);
                    parsedFileSystem.Add(row);
                }
            }

            return new DataGeneric(parsedFileSystem);
        }

        #endregion

        #region GetFileGridData

        /// <summary>
        /// Drive rows here carry IsFolderColName true, so Navigate and CanExport treat them like
        /// folders.
        /// </summary>
        private IData GetFileGridData()
        {
            IList<Dictionary<string, object>> parsedFileSystem = new List<Dictionary<string, object>>();

            if (string.IsNullOrEmpty(CurrentPath))
            {
                foreach (string driveName in FrameworkServices.FileSystem.GetDriveNames())
                {
                    if (CheckFilter(driveName))
                    {
                        var driveRow = new Dictionary<string, object>();
                        driveRow.Add(ImageColName, "0");
                        driveRow.Add(NameColName, driveName);
                        driveRow.Add(IsFolderColName, true);
                        parsedFileSystem.Add(driveRow);
                    }
                }

                return new DataGeneric(parsedFileSystem);
            }

            return GetFileGrid();
        }

        #endregion

        #region GetFileGrid

        /// <summary>
        /// Folders are listed first, then the files that match the dialog filters. Unlike the
        /// folder grid, there is no "\" row here.
        /// </summary>
        private IData GetFileGrid()
        {
            IList<Dictionary<string, object>> parsedFileSystem = new List<Dictionary<string, object>>();

            IFolder folder = FrameworkServices.FileSystem.CreateResource<IFolder>();
            folder.InitializeFromManualServerPath(CurrentPath);
            if (!folder.FolderExists)
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn(string.Format("Input folder '{0}' do not exists", folder.FolderName));
                }
                return new DataGeneric(parsedFileSystem);
            }

            string[] folders = folder.GetSubFolderNames("", SearchOption.TopDirectoryOnly);
            foreach (string subFolderName in folders)
            {
                if (CheckFilter(subFolderName))
                {
                    var row = new Dictionary<string, object>();
                    row.Add(ImageColName, "0");
                    row.Add(NameColName, subFolderName);
                    row.Add(IsFolderColName, true);
                    parsedFileSystem.Add(row);
                }
            }

            string filters = GetDialogFilters();
            // The pattern list is null when there are no filters, otherwise something like
            // "*.csv;*.txt".
            string[] files = folder.GetFileNames(filters, SearchOption.TopDirectoryOnly);
            if (files == null || !files.Any())
            {
                return new DataGeneric(parsedFileSystem);
            }

            // One IFile resource is reused for every file and re-initialized for each name before
            // its date and size are read.
            IFile fileResource = FrameworkServices.FileSystem.CreateResource<IFile>();
            foreach (string fileName in files)
            {
                if (CheckFilter(fileName))
                {
                    fileResource.InitializeFromFolder(folder, fileName);

                    var row = new Dictionary<string, object>();
                    row.Add(ImageColName, "1");
                    row.Add(NameColName, fileName);
                    DateTime? date = GetFileDateTime(fileResource.FileDateTime);
                    if (date != null && date.HasValue)
                    {
                        // The quoted slashes are literal, so the current culture's date separator
                        // cannot replace them.
                        row.Add(LastEditColName, date.Value.ToString("dd'/'MM'/'yyyy HH:mm"));
                    }
                    // Integer division gives whole kilobytes with a floor of 1: 500 bytes gives 0,
                    // which is raised to 1 KB, and 2560 bytes gives 2 KB.
                    int size = Math.Max(1, fileResource.FileSize / 1024);
                    row.Add(SizeColName, string.Format("{0} KB", size));
                    row.Add(IsFolderColName, false);

                    parsedFileSystem.Add(row);
                }
            }

            return new DataGeneric(parsedFileSystem);
        }

        #endregion

        #region GetDialogFilters

        /// <summary>
        /// Filters holds entries of the form "description|pattern" separated by ';'.
        /// "CSV|*.csv;Text|*.txt" becomes "*.csv;*.txt". Every entry must contain a '|', or
        /// indexing [1] throws.
        /// </summary>
        private string GetDialogFilters()
        {
            if (string.IsNullOrEmpty(Filters))
                return null;

            string result = string.Empty;
            string[] comingFilters = Filters.Split(';');
            foreach (string filter in comingFilters)
            {
                string val = filter.Split('|')[1].Trim();

                result += string.IsNullOrEmpty(result) ? val : string.Format(";{0}", val);
            }

            return result;
        }

        #endregion

        #region GetFileDateTime

        /// <summary>
        /// Expects a "yyyyMMdd" date, a space, then a time that TimeSpan.Parse accepts, and adds
        /// the time to the date. Any parse failure, including a missing time part, is logged at
        /// debug level and returns null, so the row just has no LastEdit value.
        /// </summary>
        private DateTime? GetFileDateTime(string stringDate)
        {
            if (string.IsNullOrEmpty(stringDate))
                return null;

            DateTime? date = null;
            try
            {
                string[] dateTime = stringDate.Split(' ');
                DateTime dt = DateTime.ParseExact(dateTime[0], "yyyyMMdd", CultureInfo.InvariantCulture);
                TimeSpan ts = TimeSpan.Parse(dateTime[1]);

                dt = dt.Add(ts);
                return dt;
            }
            catch (Exception e)
            {
                if (Logger.IsDebugEnabled())
                {
                    Logger.Debug("Failed to parse {0}. Exception: {1}", stringDate, e.ToString());
                }
            }

            return date;
        }

        #endregion

        #region FolderFileSelected

        /// <summary>
        /// A null selection keeps the typed FolderFileName. In a file dialog, selecting a folder or
        /// drive row clears the name so that a folder can't be submitted as a file. In a folder
        /// dialog the folder name, including "\", is copied.
        /// </summary>
        public IRow FolderFileSelected
        {
            get { return _folderFileSelected; }
            set
            {
                if (Equals(_folderFileSelected, value))
                    return;

                using (MessageContext())
                {
                    _folderFileSelected = value;

                    NotifyPropertyChanged("FolderFileSelected", false);

                    if (value == null)
                        return;

                    var rowSelected = (Dictionary<string, object>)value.GetContent();
                    string fileFolderName = Convert.ToString(rowSelected[NameColName]);
                    if (!IsFolder && Convert.ToBoolean(rowSelected[IsFolderColName]))
                    {
                        fileFolderName = null;
                    }
                    FolderFileName = fileFolderName;

                }
            }
        }

        #endregion

        #region Navigate

        /// <summary>
        /// A folder dialog always moves into the selected entry. A file dialog moves into folders
        /// and drives, but a file row triggers Export.
        /// </summary>
        public void Navigate()
        {
            if (FolderFileSelected == null)
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Can't navigate because row selected is null");
                }
                return;
            }

            var rowSelected = (Dictionary<string, object>)FolderFileSelected.GetContent();
            string folderFileName = Convert.ToString(rowSelected[NameColName]);

            if (IsFolder)
            {
                // if is folder dialog then always navigate to folder.
                HandleFolderNavigate(folderFileName);
                return;
            }

            // is file dialog
            bool isFolder = Convert.ToBoolean(rowSelected[IsFolderColName]);

            HandleFolderFileNavigate(folderFileName, isFolder);
        }

        #endregion

        #region HandleFolderNavigate

        /// <summary>
        /// The "\" row is the folder already shown, so nothing changes. Names are joined without
        /// doubling slashes: "C:\" plus "Data" gives "C:\Data", and "C:\Data" plus "Sub" gives
        /// "C:\Data\Sub". At the drive list the drive name itself becomes the path.
        /// </summary>
        private void HandleFolderNavigate(string folderName)
        {
            if (string.Equals(folderName, @"\"))
            {
                return;
            }

            string fullPath = null;
            if (string.IsNullOrEmpty(CurrentPath))
            {
                fullPath = folderName;
            }
            else if (CurrentPath.LastIndexOf('\\') == CurrentPath.Length - 1)
            {
                fullPath = string.Format("{0}{1}", CurrentPath, folderName);
            }
            else
            {
                fullPath = string.Format(@"{0}\{1}", CurrentPath, folderName);
            }

            CurrentPath = fullPath;
        }

        #endregion

        #region HandleFolderFileNavigate

        private void HandleFolderFileNavigate(string folderFileName, bool isFolderSelected)
        {
            if (isFolderSelected)
            {
                HandleFolderNavigate(folderFileName);
                return;
            }

            Export();
        }

        #endregion

        #region Export

        /// <summary>
        /// Folder and open dialogs export directly once CanExport passes. A save dialog asks for
        /// confirmation only when the typed name equals the name of the selected row, which is an
        /// existing file. A typed name with no selection, or one that differs from the selection,
        /// exports without asking.
        /// </summary>
        public override void Export()
        {
            if (!CanExport())
                return;

            if (IsFolder || IsOpenDialog)
            {
                base.Export();
                return;
            }

            // CanExport already rejects an empty name outside folder mode, so reaching this means
            // that check was bypassed.
            if (string.IsNullOrEmpty(FolderFileName))
                throw new InvalidOperationException("Should never happen! FolderFileName to export is NULL");

            if (FolderFileSelected == null)
            {
                base.Export();
                return;
            }

            var rowSelected = (Dictionary<string, object>)FolderFileSelected.GetContent();
            string name = Convert.ToString(rowSelected[NameColName]);
            if (!string.Equals(name, FolderFileName))
            {
                base.Export();
                return;
            }

            // Ask for confirm
            Message message = new Message(53799L, new string[] { name });
            // The dialog closes through base.Export only on Yes; No leaves it open for another
            // name.
            MessageBox(7757L, message, Style.YesNo, (res) =>
            {
                if (res == Result.Yes)
                    base.Export();
            });
        }

        #endregion

        #region FolderFileName

        public string FolderFileName
        {
            get { return _folderFileName; }
            set
            {
                if (Equals(_folderFileName, value))
                    return;

                _folderFileName = value;

                NotifyPropertyChanged("FolderFileName", false);
            }
        }

        #endregion

        #region ExtensionFileName

        /// <summary>
        /// Builds the file-type label, for example "*.csv | *.txt". With no filters it uses the
        /// message text for code 58826 followed by " (*.*)".
        /// </summary>
        public string ExtensionFileName
        {
            get
            {
                if (IsFolder)
                    return null;

                string filters = GetDialogFilters();
                if (string.IsNullOrEmpty(filters))
                    return string.Format("{0} (*.*)", FrameworkServices.MessageComposer.GetDescriptionFromCode(58826L, new string[0]));

                return filters.Split(';').Aggregate((i, j) => i + " | " + j);
            }
        }

        #endregion

        #region TakeDataForCallerProgram

        /// <summary>
        /// In absolute mode it joins CurrentPath and FolderFileName. In relative mode both paths
        /// lose one trailing slash and the parent part is removed. With ParentPath "C:\Data\",
        /// CurrentPath "C:\Data\Sub" and name "a.csv", relPath is "\Sub", which becomes "Sub", and
        /// the result is "Sub\a.csv". At the parent itself relPath is empty, so "a.csv" is
        /// returned.
        /// </summary>
        protected internal override string TakeDataForCallerProgram()
        {
            if (!IsRelative)
                return GetCurrentPathFileName(CurrentPath, FolderFileName);

            if (string.IsNullOrEmpty(CurrentPath))
            {
                if (!string.IsNullOrEmpty(FolderFileName))
                    return FolderFileName;

                return NullValue;
            }

            string parentDir = CleanPath(ParentPath);
            string currentDir = CleanPath(CurrentPath);

            if (!currentDir.Contains(parentDir))
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Parent path '{0}' not in returned '{1}'. Should never happen!", ParentPath, CurrentPath);
                }
                return CurrentPath;
            }

            string relPath = currentDir.Replace(parentDir, string.Empty);
            relPath = !string.IsNullOrEmpty(relPath) && relPath.IndexOf('\\') == 0 ? relPath.Substring(1) : relPath;
            // No name, or the "\" current-folder row, returns just the relative folder, or
            // NullValue when that folder is the parent itself.
            if (string.IsNullOrEmpty(FolderFileName) || string.Equals(FolderFileName, @"\"))
            {
                if (!string.IsNullOrEmpty(relPath))
                    return relPath;

                return NullValue;
            }

            return GetCurrentPathFileName(relPath, FolderFileName);
        }

        #endregion

        #region CanExport

        /// <summary>
        /// A folder dialog always allows export. A file name must contain a '.', and a folder's own
        /// name is refused. Open dialogs skip the extension check, while save dialogs need the
        /// extension to match a filter pattern.
        /// </summary>
        public override bool CanExport()
        {
            if (IsFolder)
                return true;

            // don't allow null file
            if (string.IsNullOrEmpty(FolderFileName))
                return false;

            if (FolderFileSelected != null)
            {
                var rowSelected = (Dictionary<string, object>)FolderFileSelected.GetContent();
                string name = Convert.ToString(rowSelected[NameColName]);

                // allow select of a file and coming directory
                // but do not allow to put in filename of folder and click OK
                if (Convert.ToBoolean(rowSelected[IsFolderColName]) && FolderFileName.Equals(name))
                    return false;
            }

            // need a '.' in file name
            if (!FolderFileName.Any(x => x == '.'))
                return false;

            string filters = GetDialogFilters();
            if (string.IsNullOrEmpty(filters) || IsOpenDialog)
                return true;

            // The extension is taken from the last '.', so "report.v2.csv" gives ".csv".
            string extension = FolderFileName.Substring(FolderFileName.LastIndexOf('.'));

            return filters.Split(';').Any(x =>
            {
                // A pattern matches when the text after its '*' is ".*" or equals the extension
                // exactly, case-sensitive: "*.csv" accepts ".csv" but not ".CSV".
                if (x.Contains('*'))
                {
                    string patternExtension = x.Substring(x.IndexOf('*') + 1).Trim();
                    return patternExtension == ".*" || string.Equals(patternExtension, extension);
                }

                return false;
            });
        }

        #endregion

        #region CleanPath

        /// <summary>
        /// Removes one trailing backslash, so "C:\Data\" gives "C:\Data" and "C:\" gives "C:". Both
        /// paths are normalized the same way before they are compared in TakeDataForCallerProgram.
        /// </summary>
        private string CleanPath(string path)
        {
            if (string.IsNullOrEmpty(path))
                return path;

            int lastIndex = path.LastIndexOf('\\');
            if (lastIndex == path.Length - 1)
                return path.Substring(0, lastIndex);

            return path;
        }

        #endregion

        #region GetCurrentPathFileName

        /// <summary>
        /// Joins a folder and a name without doubling slashes. A "\" name returns the folder alone,
        /// and a null name gives the folder with a trailing slash, so "C:\Data" gives "C:\Data\".
        /// An empty path returns the name, or NullValue.
        /// </summary>
        private string GetCurrentPathFileName(string path, string fileName)
        {
            if (string.IsNullOrEmpty(path))
            {
                if (!string.IsNullOrEmpty(fileName))
                    return fileName;

                return NullValue;
            }

            if (string.Equals(fileName, @"\", StringComparison.InvariantCultureIgnoreCase))
                return path;

            if (path.LastIndexOf('\\') == path.Length - 1)
                return string.Format("{0}{1}", path, (fileName ?? string.Empty));

            return string.Format(@"{0}\{1}", path, (fileName ?? string.Empty));
        }

        #endregion

        #region Cancel

        /// <summary>
        /// Closes the dialog without going through Export, so nothing is validated or confirmed.
        /// </summary>
        public void Cancel()
        {
            CloseForm();
        }

        #endregion

        #region ToProperty

        /// <summary>
        /// Resolves a property from a lambda, so NotifyPropertyChanged can be given
        /// ExtensionFileName without writing its name as a string.
        /// </summary>
        private static PropertyInfo ToProperty(Expression<Func<TMSEditPathServerDialogViewModel, object>> expr)
        {
            return ReflectionHelper.PropertyInfo<TMSEditPathServerDialogViewModel>(expr);
        }

        #endregion
    }
}
