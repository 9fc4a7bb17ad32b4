/*
 * Backs a path-picker control. It builds a list of selectable roots (client, installation, system
 * and server) from the provider's visibility flags, tracks the chosen root and a Path that is
 * either relative to it or absolute, and pushes the resulting Folder and File into the
 * IEditPathProvider whenever Path changes. Initialize must be called first, because most members
 * read _provider. Each list item's Code has the form "location|detail", which the private
 * selection properties split to recover the FilesLocation and the FixedPath or SystemPath value.
 * ClickLookup either hands server-side roots to the provider's own dialog or opens a local folder,
 * open or save dialog, then stores the chosen path, made relative when it lies under the root.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Query.Dal.DataItem;
using SolraDex.AlyCE.Query.DataItem;
using SolraDex.AlyCE.Query.Descriptors;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.IO;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.IO;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Common.ViewModels;

namespace SolraDex.AlyCE.UI.Components
{
    internal class TMSEditPathViewModel : BaseComplexControlViewModel
    {
        /// <summary>
        /// These defaults apply only when the provider gives no filters of its own. Each uses the
        /// "description|pattern" form that SetFilters splits.
        /// </summary>
        private const string DefaultFilterZip = "ZIP File|*.zip";
        private const string DefaultFilterXML = "XML File|*.xml";

        /// <summary>
        /// Set by Initialize and null before it; CanClickLookup treats null as enabled.
        /// </summary>
        private IEditPathProvider _provider;

        /// <summary>
        /// Starts empty and is replaced as a whole by InitAvailablePaths.
        /// </summary>
        private RangeValuesList _availablePaths = new RangeValuesList();

        private RangeValueItem _selectedPath;

        private string _path;

        internal TMSEditPathViewModel(IComplexControlService service)
            : base(service)
        {
        }

        /// <summary>
        /// Throws on a null provider. Selecting the first item (null when no flag is set) clears
        /// Path, but Path is still null at this point, so nothing is pushed to the provider yet.
        /// </summary>
        internal void Initialize(IEditPathProvider provider)
        {
            if (provider == null)
            {
                throw new ArgumentNullException("provider");
            }

            _provider = provider;
            InitAvailablePaths(provider.PathVisibilityConfiguration);

            SelectedPath = AvailablePaths.FirstOrDefault();
        }

        /// <summary>
        /// Each flag is tested on its own, so items appear in the order client, installation (one
        /// per FixedPath value), system (one per SystemPath value) and server, as far as the flags
        /// allow.
        /// </summary>
        private void InitAvailablePaths(PathVisibility configuration)
        {
            IList<RangeValueItem> items = new List<RangeValueItem>();

            //Client Path
            if ((configuration & PathVisibility.Client) == PathVisibility.Client)
            {
                string text = FrameworkServices.FileSystem.GetFileLocationDescription(FilesLocation.Local);
                // The client code has an empty part after '|', because no detail follows the
                // location.
                items.Add(
                    new RangeValueItem
                    {
                        Code = string.Format("{0}|", FilesLocation.Local),
                        Description = text,
                        Value = text
                    });
            }

            //Installation Path
            if ((configuration & PathVisibility.Installation) == PathVisibility.Installation)
            {
                foreach (FixedPath fixedPativeValue in Enum.GetValues(typeof(FixedPath)))
                {
                    string text = FrameworkServices.FileSystem.GetFixedPathDescription(fixedPativeValue);
                    // For a FixedPath value X the Code is "Fixed|X", which FixedPathSelected later
                    // parses back into X.
                    items.Add(
                        new RangeValueItem
                        {
                            Code = string.Format("{0}|{1}", FilesLocation.Fixed, fixedPativeValue),
                            Description = text,
                            Value = text
                        });
                }
            }

            //System Path
            if ((configuration & PathVisibility.System) == PathVisibility.System)
            {
                foreach (SystemPath systemPathValue in Enum.GetValues(typeof(SystemPath)))
                {
                    string text = FrameworkServices.FileSystem.GetSystemPathDescription(systemPathValue);
                    // System items follow the same "System|X" pattern, which is read back by
                    // SystemPathSelected.
                    items.Add(
                        new RangeValueItem
                        {
                            Code = string.Format("{0}|{1}", FilesLocation.System, systemPathValue),
                            Description = text,
                            Value = text
                        });
                }
            }

            //Server Path
            if ((configuration & PathVisibility.Server) == PathVisibility.Server)
            {
                string text = FrameworkServices.FileSystem.GetFileLocationDescription(FilesLocation.Server);
                // The part after '|' in the server code is not parsed by either the Fixed or the
                // System selection property.
                items.Add(
                    new RangeValueItem
                    {
                        Code = string.Format("{0}|1000", FilesLocation.Server),
                        Description = text,
                        Value = text
                    });
            }

            // Assigning through the property raises the change notification for the new list.
            AvailablePaths = new RangeValuesList(items);
        }

        public RangeValuesList AvailablePaths
        {
            get { return _availablePaths; }
            set
            {
                // An equal value raises no notification.
                if (Equals(value, _availablePaths))
                {
                    return;
                }
                _availablePaths = value;
                NotifyPropertyChanged("AvailablePaths");
            }
        }

        public RangeValueItem SelectedPath
        {
            get { return _selectedPath; }
            set
            {
                if (Equals(_selectedPath, value))
                {
                    return;
                }
                // Changing the root clears Path, so a path chosen under the old root is not kept.
                // When Path held text, that clear also pushes a null Folder and File to the
                // provider.
                _selectedPath = value;
                NotifyPropertyChanged("SelectedPath");
                Path = null;
            }
        }

        private FilesLocation? PathLocationSelected
        {
            get
            {
                if (SelectedPath == null)
                {
                    return null;
                }
                FilesLocation result;
                // Reads the text before the first '|'. For example, "System|X" gives
                // FilesLocation.System, and text that does not parse gives null.
                return Enum.TryParse(SelectedPath.Code.Split('|')[0], out result) ? result : new FilesLocation?();
            }
        }

        private FixedPath? FixedPathSelected
        {
            get
            {
                // Returns a value only for a Fixed root, by parsing the name after '|'.
                if (PathLocationSelected == null || PathLocationSelected.Value != FilesLocation.Fixed)
                {
                    return null;
                }

                FixedPath result;
                return Enum.TryParse(SelectedPath.Code.Split('|')[1], out result) ? result : new FixedPath?();
            }
        }

        private SystemPath? SystemPathSelected
        {
            get
            {
                // Returns a value only for a System root, parsed the same way as
                // FixedPathSelected.
                if (PathLocationSelected == null || PathLocationSelected.Value != FilesLocation.System)
                {
                    return null;
                }

                SystemPath result;
                return Enum.TryParse(SelectedPath.Code.Split('|')[1], out result) ? result : new SystemPath?();
            }
        }

        public string Path
        {
            get { return _path; }
            set
            {
                if (Equals(value, _path))
                {
                    return;
                }

                _path = value;
                NotifyPropertyChanged("Path");
                // Each real change recomputes Folder and File and stores both on the provider, so
                // the provider follows the latest Path.
                SetProviderFolderFile();
            }
        }

        private void SetProviderFolderFile()
        {
            _provider.Folder = Folder;
            _provider.File = File;
        }

        public IFile File
        {
            get
            {
                // An empty Path gives no file. A Folder FileType also gives null, because folders
                // are exposed through Folder.
                if (string.IsNullOrEmpty(Path))
                {
                    return null;
                }

                IFile file;
                switch (_provider.FileType)
                {
                    case FileType.Folder:
                        return null;
                    case FileType.Base:
                        file = FrameworkServices.FileSystem.CreateResource<IFile>();
                        break;
                    case FileType.TXT:
                        file = FrameworkServices.FileSystem.CreateResource<IFileTXT>();
                        break;
                    case FileType.ZIP:
                        file = FrameworkServices.FileSystem.CreateResource<IFileZIP>();
                        break;
                    case FileType.XML:
                        file = FrameworkServices.FileSystem.CreateResource<IFileXML>();
                        break;

                    default:
                        return null;
                }

                FilesLocation? pathLocationSelected = PathLocationSelected;

                // A root must be selected whenever Path is non-empty, since Value is read without
                // a check.
                FilesLocation fileLocation = pathLocationSelected.Value;
                string comboPath = GetPathFromSelectedPath(fileLocation);
                // defaultDirectory joins the root path with the folder part of Path, and fileName
                // is the last segment of Path.
                string defaultDirectory = GetDefaultDirectory(comboPath);
                string fileName = GetFileName();

                switch (pathLocationSelected)
                {
                    case FilesLocation.Fixed:
                        file.InitializeFromFixedFolder((FixedPath)FixedPathSelected, fileName, defaultDirectory);
                        break;

                    // A local file is built from Folder, which resolves the directory with no root
                    // prefix.
                    case FilesLocation.Local:
                    if (Folder == null)
                    {
                        return null;
                    }
                    file.InitializeFromFolder(Folder, fileName);
                    break;

                    case FilesLocation.System:
                        file.InitializeFromSystemFolder((SystemPath)SystemPathSelected, fileName, defaultDirectory);
                        break;

                    case FilesLocation.Server:
                        file.InitializeFromManualServerFolder(fileName, defaultDirectory);
                        break;

                    case FilesLocation.ServerPath:
                        file.InitializeFromServerFolder((int)SystemPathSelected, fileName, defaultDirectory);
                        break;
                }

                return file;
            }
        }

        public IFolder Folder
        {
            get
            {
                if (string.IsNullOrEmpty(Path))
                {
                    return null;
                }
                // The folder is made from GetDefaultDirectory: for a file type this is the parent
                // of Path, and for a Folder type it is the full path, joined to the root when
                // there is one.
                IFolder folder = FrameworkServices.FileSystem.CreateResource<IFolder>();
                FilesLocation? pathLocationSelected = PathLocationSelected;
                FilesLocation fileLocation = pathLocationSelected.Value;
                string comboPath = GetPathFromSelectedPath(fileLocation);

                string defaultDirectory = GetDefaultDirectory(comboPath);
                folder.InitializeFromPath(defaultDirectory, "");
                return folder;
            }
        }

        private string DialogTitle
        {
            get
            {
                var messageComposer = FrameworkServices.MessageComposer;

                // One of two message codes is chosen, depending on whether a folder or a file is
                // being picked.
                if (_provider.FileType == FileType.Folder)
                {
                    return messageComposer.GetDescriptionFromCode(69020);
                }

                return messageComposer.GetDescriptionFromCode(51750);
            }
        }


        public bool CanClickLookup()
        {
            // The lookup is allowed while no provider is set; after that it follows the provider's
            // Enabled.
            return _provider == null || _provider.Enabled;
        }

        public void ClickLookup()
        {
            // With no root selected, the lookup does nothing.
            if (PathLocationSelected == null)
            {
                return;
            }

            FilesLocation fileLocation = (FilesLocation)PathLocationSelected;

            var comboPath = GetPathFromSelectedPath(fileLocation);

            if (IsServerSidePath(fileLocation))
            {
                string startDirectory = GetDefaultDirectory(comboPath);
                string fileName = GetFileName();
                string filter = GetFilters();

                // Server-side roots are browsed by the provider's own dialog. It receives whether
                // a folder is wanted, the start directory, the current file name, the filters and
                // the root path.
                _provider.StartServerDialog(_provider.FileType == FileType.Folder, startDirectory, fileName, filter, comboPath);

                return;
            }

            if (_provider.FileType == FileType.Folder)
            {
                var dialog = new DialogFolder();
                SetDefaultDirectory(dialog, comboPath);
                dialog.Title = DialogTitle;

                // The path is kept only when the user confirms with OK. The same holds for the
                // open and save dialogs below.
                var dialogResult = dialog.ShowDialog();
                if (dialogResult == UserAction.OK)
                {
                    HandleFolderFilePath(dialog.Folder.Path, comboPath);
                }

                return;
            }

            // Any DialogType other than Open falls through to the save dialog below.
            if (_provider.DialogType == SolraDex.AlyCE.UI.Components.DialogType.Open)
            {
                var dialog = new DialogOpenFile();
                SetDefaultDirectory(dialog, comboPath);
                // The open dialog is pre-filled with the provider's DialogFileName, while the save
                // dialog uses the name from the current Path and falls back to that default.
                SetFileName(dialog, _provider.DialogFileName);
                SetFilters(dialog);
                dialog.Title = DialogTitle;

                UserAction dialogResult = dialog.ShowDialog(_provider.FileType);
                if (dialogResult == UserAction.OK)
                {
                    HandleFolderFilePath(dialog.File.CompleteFileName, comboPath);
                }

                return;
            }

            var save = new DialogSaveFile();
            SetDefaultDirectory(save, comboPath);
            string name = GetFileName();
            SetFileName(save, name);
            SetFilters(save);
            save.Title = DialogTitle;

            // Whether overwriting asks for confirmation comes from the provider.
            save.OverwritePrompt = _provider.OverwritePrompt;
            UserAction result = save.ShowDialog(_provider.FileType);
            if (result == UserAction.OK)
            {
                HandleFolderFilePath(save.File.CompleteFileName, comboPath);
            }
        }

        private void SetDefaultDirectory(BaseDialog dialog, string comboPath)
        {
            if (dialog == null)
            {
                throw new ArgumentNullException("dialog");
            }

            // An empty directory leaves the dialog's own default unchanged.
            var directory = GetDefaultDirectory(comboPath);
            if (string.IsNullOrEmpty(directory))
            {
                return;
            }
            dialog.DefaultDirectory = directory;
        }

        private void HandleFolderFilePath(string fileFolderPath, string comboPath)
        {
            // The root is removed only when it matches whole path segments. With root C:\Data,
            // C:\Data\In\a.xml becomes In\a.xml, but C:\DataX\a.xml is stored unchanged. Choosing
            // the root itself stores an empty Path.
            if (!string.IsNullOrEmpty(comboPath) && fileFolderPath.StartsWith(comboPath, StringComparison.Ordinal)
                && (fileFolderPath.Length == comboPath.Length || comboPath.EndsWith("\\") || fileFolderPath[comboPath.Length] == '\\'))
            {
                fileFolderPath = fileFolderPath.Substring(comboPath.Length);
                if (!string.IsNullOrEmpty(fileFolderPath) && fileFolderPath.IndexOf('\\') == 0)
                {
                    fileFolderPath = fileFolderPath.Substring(1);
                }
            }
            // Setting Path is what pushes the new Folder and File to the provider.
            Path = fileFolderPath;
        }

        private void SetFileName(BaseDialogFile dialog, string fileName)
        {
            if (dialog == null)
            {
                throw new ArgumentNullException("dialog");
            }

            // An empty name leaves the dialog's default file name unchanged.
            if (string.IsNullOrEmpty(fileName))
            {
                return;
            }
            dialog.DefaultFileName = fileName;
        }

        private void SetFilters(BaseDialogFile dialog)
        {
            if (dialog == null)
            {
                throw new ArgumentNullException("dialog");
            }

            string filter = GetFilters();
            // Filters are separated by ';'. Each entry is "description|pattern", or a bare pattern
            // used as both. For example, "ZIP File|*.zip" calls AddFilter("ZIP File", "*.zip").
            // Text after a second '|' is ignored.
            string[] filters = filter == null ? new string[] { } : filter.Split(';');
            foreach (string singleFilter in filters)
            {
                if (singleFilter.IndexOf('|') < 0)
                {
                    dialog.AddFilter(singleFilter, singleFilter);
                    continue;
                }
                var splitFilter = singleFilter.Split('|');
                dialog.AddFilter(splitFilter[0], splitFilter[1]);
            }
        }

        private string GetFilters()
        {
            // Filters from the provider take priority; otherwise ZIP and XML get a default and
            // every other type gets none.
            if (!string.IsNullOrEmpty(_provider.DialogFilters))
            {
                return _provider.DialogFilters;
            }

            if (_provider.FileType == FileType.ZIP)
            {
                return DefaultFilterZip;
            }

            if (_provider.FileType == FileType.XML)
            {
                return DefaultFilterXML;
            }

            return null;
        }

        private string GetPathFromSelectedPath(FilesLocation location)
        {
            // Only System and Fixed roots resolve to a concrete folder path. The other locations
            // return null, which callers treat as having no root prefix.
            if (location == FilesLocation.System)
            {
                IFolder folder = FrameworkServices.FileSystem.CreateResource<IFolder>();
                folder.InitializeFromSystemPath((SystemPath)SystemPathSelected);
                return folder.Path;
            }

            if (location == FilesLocation.Fixed)
            {
                var folder = FrameworkServices.FileSystem.CreateResource<IFolder>();
                folder.InitializeFromFixedPath((FixedPath)FixedPathSelected);
                return folder.Path;
            }

            return null;
        }

        private string GetDefaultDirectory(string comboPath)
        {
            // With no Path, the root itself is the start directory.
            if (string.IsNullOrEmpty(Path))
            {
                return comboPath;
            }

            // With no root, a folder Path is used as it is, and a file Path gives its parent part.
            if (string.IsNullOrEmpty(comboPath))
            {
                if (_provider.FileType == FileType.Folder)
                {
                    return Path;
                }
                // A file Path with no '\' has no parent folder part, so an empty directory is given.
                int separatorIndex = Path.LastIndexOf('\\');
                return separatorIndex < 0 ? string.Empty : Path.Substring(0, separatorIndex);
            }

            // A Path containing ':' is taken as absolute. It is kept only if it contains the root
            // text; otherwise the root is used and a warning is logged.
            if (Path.IndexOf(':') >= 0)
            {
                if (Path.Contains(comboPath))
                {
                    return Path;
                }

                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Specified a directory location that not contain root location");
                }
                return comboPath;
            }

            // Otherwise the folder part of Path is appended to the root. Root C:\Data with file
            // Path In\a.xml gives C:\Data\In, while a bare a.xml gives C:\Data\ with a trailing
            // separator.
            string pathToAdd = GetPathToAdd();
            // A root that already ends in '\' is joined without adding another separator.
            if (comboPath.LastIndexOf('\\') == comboPath.Length - 1)
            {
                return string.Format("{0}{1}", comboPath, pathToAdd);
            }
            return string.Format("{0}\\{1}", comboPath ?? string.Empty, pathToAdd);
        }

        private string GetPathToAdd()
        {
            if (string.IsNullOrEmpty(Path))
            {
                return string.Empty;
            }

            // For a folder, the whole Path is the part to append; for a file, only the text before
            // the last '\' is appended, or nothing when there is no '\'.
            if (_provider.FileType == FileType.Folder)
            {
                return Path;
            }

            int index = Path.LastIndexOf('\\');
            if (index < 0)
            {
                return string.Empty;
            }

            return Path.Substring(0, index);
        }

        private string GetFileName()
        {
            // With an empty Path, the provider's DialogFileName is used. Otherwise the last
            // segment is returned, so In\a.xml gives a.xml.
            if (string.IsNullOrEmpty(Path))
            {
                return _provider.DialogFileName;
            }

            int index = Path.LastIndexOf('\\');
            if (index < 0)
            {
                return Path;
            }

            return Path.Substring(index + 1);
        }

        private bool IsServerSidePath(FilesLocation fileLocation)
        {
            // Fixed counts as server-side here, so installation roots go through the provider's
            // server dialog and not a local one.
            return fileLocation == FilesLocation.Server ||
                fileLocation == FilesLocation.ServerPath ||
                fileLocation == FilesLocation.Fixed;
        }
    }
}
