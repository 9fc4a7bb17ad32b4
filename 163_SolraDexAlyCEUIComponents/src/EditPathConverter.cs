/*
 * Converts a path between the form a component stores and the form a user edits, using one of two
 * formats chosen by the provider's PathFormat. In absolute mode the stored value is a full path.
 * For Installation and System locations, Convert strips the root folder named by the selected
 * path's code and ConvertBack puts it back, while Client and Server paths pass through unchanged.
 * In the other mode the stored value is 'location|index|path': Convert selects the matching
 * AvailablePaths item as SelectedPath and shows only the path, and ConvertBack rebuilds the triple
 * from SelectedPath, so SelectedPath must be set before ConvertBack can produce a value.
 */
namespace SolraDex.AlyCE.UI.Components
{
    using System;
    using System.Globalization;
    using System.Linq;
    using SolraDex.AlyCE.Protocol;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Shared.IO;
    using SolraDex.AlyCE.UI.Common.Binders.Converters;

    /// <summary>
    /// Each failed step logs a warning when warnings are enabled and returns null, while
    /// pass-through cases return the input unchanged; a bound value that is not a string makes the
    /// string casts throw.
    /// </summary>
    class EditPathConverter : BaseConverter
    {
        /// <summary>
        /// The provider is required because both conversion directions read its PathFormat and
        /// SelectedPath, and edit-mode Convert also writes SelectedPath.
        /// </summary>
        public EditPathConverter(IEditPathProvider provider)
        {
            if (provider == null)
            {
                throw new ArgumentNullException("provider");
            }

            this._provider = provider;
        }

        public override object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            // A null stored value converts to null before the provider is consulted, so no
            // SelectedPath is needed for it.
            if (value == null)
            {
                return null;
            }

            // In absolute mode only the display is shortened; SelectedPath is read here but never
            // changed.
            if (this._provider.PathFormat == PathFormat.AbsolutePathMode)
            {
                var selectedPath = this._provider.SelectedPath;
                if (selectedPath == null)
                {
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("Root path not selected...cannot convert {0}", value);
                    }

                    return null;
                }

                // The selected item's code holds 'location|sub-location', where the first part
                // names a FilesLocation and the second a FixedPath or SystemPath; any other number
                // of parts is rejected.
                var splittedValuesSelectedPath = selectedPath.Code.Split('|');
                if (splittedValuesSelectedPath == null || splittedValuesSelectedPath.Length != 2)
                {
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("Expected RangeValue code {0} with this pattern 'Value1'|'Value2'", selectedPath.Code);
                    }

                    return null;
                }

                var pathVisibility = this.GetPathVisibilityFromComboPath(splittedValuesSelectedPath[0]);
                if (pathVisibility == null || !pathVisibility.HasValue)
                {
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("Cannot ConvertBack bacause failed parse combo path '{0}'", splittedValuesSelectedPath[0]);
                    }

                    return null;
                }

                // Client and Server locations have no root this converter can resolve, so the full
                // path is shown.
                if (this.IsAbsoluteVisibility(pathVisibility.Value))
                {
                    return value;
                }

                // The root is the folder that the file system service resolves for the FixedPath
                // or SystemPath named in the code's second part; an unparsable name gives null.
                var rootPath = this.GetRootPathFromVisibility(pathVisibility.Value, splittedValuesSelectedPath[1]);
                if (string.IsNullOrEmpty(rootPath))
                {
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("Cannot find rootPath from RangeValue code {0}", selectedPath.Code);
                    }

                    return null;
                }

                // For root 'C:\Data', the value 'C:\Database\x' passes StartsWith, but the
                // character after the root is 'b', so the check below rejects it and shows it in
                // full.
                var stringValue = (string)value;
                // The root must be a prefix of the value that ends at a folder boundary.
                if (!stringValue.StartsWith(rootPath, StringComparison.Ordinal)
                    || (stringValue.Length > rootPath.Length && !rootPath.EndsWith("\\", StringComparison.Ordinal) && stringValue[rootPath.Length] != '\\'))
                {
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("Root path selected {0} is not a root in {1}", rootPath, value);
                    }

                    // A value outside the root stays whole, and ConvertBack then keeps it
                    // unchanged because it contains a drive colon or starts with a UNC prefix.
                    return value;
                }

                // Only the leading root is removed. For root "C:\Data" and value "C:\Data\a.txt"
                // the result is "\a.txt".
                stringValue = stringValue.Substring(rootPath.Length);

                // A value equal to the root leaves an empty string here; IndexOf returns -1 for
                // it, so an empty display path is returned.
                if (stringValue.IndexOf("\\") == 0)
                {
                    return stringValue.Substring(1);
                }

                return stringValue;
            }

            // Edit mode: the stored value has the 'location|index|path' shape that ConvertBack
            // writes.
            var strValue = (string)value;
            var splittedValues = strValue.Split('|');
            if (splittedValues == null || !splittedValues.Any())
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Failed to parse path '{0}' in EditPathMode", strValue);
                }

                return null;
            }

            // A path part that itself contains '|' produces more than three parts and is rejected
            // here.
            if (splittedValues.Length != 3)
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Expected a string with this pattern 'Value1'|'Value2'|'Path'");
                }

                return null;
            }

            if (!this._provider.AvailablePaths.Any())
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Impossible to convert value because AvailablePaths is an empty collection");
                }

                return null;
            }

            // This call also writes the provider's SelectedPath, so converting a stored value
            // changes which root the component shows as selected.
            if (!this.SetRangeValueFromElements(splittedValues))
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Failed to set RangeValue from path {0}", strValue);
                }

                return null;
            }

            // Only the path part is displayed; the location and index are held in SelectedPath
            // until ConvertBack rebuilds them.
            return splittedValues[2];
        }

        public override object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            // Empty or null edited text is stored as null without consulting the provider.
            if (string.IsNullOrEmpty((string)value))
            {
                return null;
            }

            var rangeValue = this._provider.SelectedPath;
            if (rangeValue == null)
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Cannot ConvertBack because PathVisibility is not set");
                }

                return null;
            }

            var splittedValues = rangeValue.Code.Split('|');
            if (splittedValues == null || splittedValues.Length != 2)
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Expected RangeValue code {0} with this pattern 'Value1'|'Value2'", rangeValue.Code);
                }

                return null;
            }

            var pathVisibility = this.GetPathVisibilityFromComboPath(splittedValues[0]);
            if (pathVisibility == null || !pathVisibility.HasValue)
            {
                if (Logger.IsWarnEnabled())
                {
                    Logger.Warn("Cannot ConvertBack bacause failed parse combo path '{0}'", splittedValues[0]);
                }

                return null;
            }

            // The visibility is parsed before the mode check because both branches need it.
            if (this._provider.PathFormat == PathFormat.AbsolutePathMode)
            {
                if (this.IsAbsoluteVisibility(pathVisibility.Value))
                {
                    return value;
                }

                var rootPath = this.GetRootPathFromVisibility(pathVisibility.Value, splittedValues[1]);
                if (string.IsNullOrEmpty(rootPath))
                {
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("Cannot find rootPath from RangeValue code {0}", rangeValue.Code);
                    }

                    return null;
                }

                // A full path, such as a stored value outside the root shown in full, is kept as
                // it is.
                var editedPath = (string)value;
                // A drive colon or a leading '\\' marks a full path, which is kept as typed
                // instead of being joined to the root.
                if (editedPath.IndexOf(':') >= 0 || editedPath.StartsWith("\\\\", StringComparison.Ordinal))
                {
                    return value;
                }

                // Root 'C:\Data\' plus 'a.txt' gives 'C:\Data\a.txt' here; root 'C:\Data' takes
                // the next line and gives the same result. The root is known to be non-empty, so
                // Length - 1 is valid.
                if (rootPath.LastIndexOf('\\') == rootPath.Length - 1)
                {
                    return string.Format("{0}{1}", rootPath, value);
                }

                return string.Format("{0}\\{1}", rootPath, value);
            }
            else
            {
                if (this.IsAbsoluteVisibility(pathVisibility.Value))
                {
                    // Server writes '1000' as the middle part, which SetRangeValueFromElements
                    // requires when reading the value back; Client writes an empty middle part.
                    return string.Format("{0}|{1}|{2}", this.GetEnumFileLocationIndexFromVisibility(pathVisibility.Value), pathVisibility == PathVisibility.Server ? "1000" : string.Empty, value);
                }

                // Installation and System store the integer of the FixedPath or SystemPath named
                // in the code, and SetRangeValueFromElements turns it back into the enum with
                // Enum.ToObject.
                var absoluteIndex = this.GetIndexRootPathFromVisibility(pathVisibility.Value, splittedValues[1]);
                if (absoluteIndex < 0)
                {
                    if (Logger.IsWarnEnabled())
                    {
                        Logger.Warn("Cannot find index rootPath from RangeValue code {0}", rangeValue.Code);
                    }

                    return null;
                }

                // The location is written as its FilesLocation integer; Convert can read it back
                // because Enum.TryParse accepts numeric strings as well as member names.
                return string.Format("{0}|{1}|{2}", this.GetEnumFileLocationIndexFromVisibility(pathVisibility.Value), absoluteIndex, value);
            }
        }

        /// <summary>
        /// Maps a visibility to the integer of the matching FilesLocation, the reverse of
        /// GetPathVisibilityFromComboPath; any other visibility gives -1.
        /// </summary>
        private int GetEnumFileLocationIndexFromVisibility(PathVisibility visibility)
        {
            if (visibility == PathVisibility.Client)
            {
                return (int)FilesLocation.Client;
            }

            if (visibility == PathVisibility.Installation)
            {
                return (int)FilesLocation.Installation;
            }

            if (visibility == PathVisibility.Server)
            {
                return (int)FilesLocation.Server;
            }

            if (visibility == PathVisibility.System)
            {
                return (int)FilesLocation.System;
            }

            return -1;
        }

        /// <summary>
        /// Enum.TryParse accepts a member name or a number; an unknown name, or a parsed value
        /// other than the four handled locations, gives null.
        /// </summary>
        private PathVisibility? GetPathVisibilityFromComboPath(string comboPath)
        {
            FilesLocation eFilesLocation;
            if (!Enum.TryParse<FilesLocation>(comboPath, out eFilesLocation))
            {
                return null;
            }

            if (eFilesLocation == FilesLocation.Client)
            {
                return PathVisibility.Client;
            }

            if (eFilesLocation == FilesLocation.Server)
            {
                return PathVisibility.Server;
            }

            if (eFilesLocation == FilesLocation.Installation)
            {
                return PathVisibility.Installation;
            }

            if (eFilesLocation == FilesLocation.System)
            {
                return PathVisibility.System;
            }

            return null;
        }

        /// <summary>
        /// Only Installation and System have a resolvable root; any other visibility gives null,
        /// which callers log and turn into a null result.
        /// </summary>
        private string GetRootPathFromVisibility(PathVisibility visibility, string systemFixedPath)
        {
            if (visibility == PathVisibility.Installation)
            {
                FixedPath fixedPath;
                if (!Enum.TryParse<FixedPath>(systemFixedPath, out fixedPath))
                {
                    return null;
                }

                // A new folder resource is created on each call, and its Path after initialization
                // is the root returned.
                var ifolder = FrameworkServices.FileSystem.CreateResource<IFolder>();
                ifolder.InitializeFromFixedPath(fixedPath);
                return ifolder.Path;
            }
            else if (visibility == PathVisibility.System)
            {
                SystemPath syPath;
                if (!Enum.TryParse<SystemPath>(systemFixedPath, out syPath))
                {
                    return null;
                }

                var ifolder = FrameworkServices.FileSystem.CreateResource<IFolder>();
                ifolder.InitializeFromSystemPath(syPath);
                return ifolder.Path;
            }

            return null;
        }

        /// <summary>
        /// Returns the integer of the parsed FixedPath or SystemPath, the form written into the
        /// stored triple; -1 signals a parse failure or another visibility.
        /// </summary>
        private int GetIndexRootPathFromVisibility(PathVisibility visibility, string systemFixedPath)
        {
            if (visibility == PathVisibility.Installation)
            {
                FixedPath fixedPath;
                if (!Enum.TryParse<FixedPath>(systemFixedPath, out fixedPath))
                {
                    return -1;
                }

                return (int)fixedPath;
            }
            else if (visibility == PathVisibility.System)
            {
                SystemPath syPath;
                if (!Enum.TryParse<SystemPath>(systemFixedPath, out syPath))
                {
                    return -1;
                }

                return (int)syPath;
            }

            return -1;
        }

        /// <summary>
        /// Selects the first AvailablePaths item whose code matches the triple's location and index
        /// and writes it to SelectedPath; returns false when none matches.
        /// </summary>
        private bool SetRangeValueFromElements(string[] elements)
        {
            var visibility = this.GetPathVisibilityFromComboPath(elements[0]);
            if (visibility == null || !visibility.HasValue)
            {
                return false;
            }

            if (this.IsAbsoluteVisibility(visibility.Value))
            {
                // Client and Server items match on location alone, so the first such item wins.
                // For Server the middle part must be '1000', as ConvertBack writes it, or the
                // search stops with false at the first Server item.
                foreach (RangeValueItem item in this._provider.AvailablePaths)
                {
                    var splittedCodes = item.Code.Split('|');
                    if (this.IsFoundVisibility(splittedCodes, visibility.Value))
                    {
                        if ((visibility == PathVisibility.Server) && !string.Equals(elements[1], "1000"))
                        {
                            return false;
                        }

                        this._provider.SelectedPath = item;
                        return true;
                    }
                }

                return false;
            }
            else if (visibility.Value == PathVisibility.Installation)
            {
                // The middle part must be numeric: Convert.ToInt32 throws on other text rather
                // than returning false, and Enum.ToObject accepts an undefined number, which then
                // matches no item.
                var part = (FixedPath)Enum.ToObject(typeof(FixedPath), (System.Convert.ToInt32(elements[1])));
                foreach (RangeValueItem item in this._provider.AvailablePaths)
                {
                    var splittedCodes = item.Code.Split('|');
                    FixedPath initial;
                    if (this.IsFoundVisibility(splittedCodes, visibility.Value) && Enum.TryParse<FixedPath>(splittedCodes[1], out initial) && initial == part)
                    {
                        this._provider.SelectedPath = item;
                        return true;
                    }
                }

                return false;
            }

            // Only System can reach this point, because GetPathVisibilityFromComboPath yields no
            // other visibility; its middle part is matched in the same way as for Installation.
            var sPart = (SystemPath)Enum.ToObject(typeof(SystemPath), (System.Convert.ToInt32(elements[1])));
            foreach (RangeValueItem item in this._provider.AvailablePaths)
            {
                var splittedCodes = item.Code.Split('|');
                SystemPath initial;
                if (this.IsFoundVisibility(splittedCodes, visibility.Value) && Enum.TryParse<SystemPath>(splittedCodes[1], out initial) && initial == sPart)
                {
                    this._provider.SelectedPath = item;
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Client and Server paths are kept whole in both modes, while Installation and System are
        /// tied to a root or root index.
        /// </summary>
        private bool IsAbsoluteVisibility(PathVisibility visibility)
        {
            return visibility == PathVisibility.Client || visibility == PathVisibility.Server;
        }

        /// <summary>
        /// Reports whether the first part of an item code names the FilesLocation that corresponds
        /// to the visibility; an unparsable or unmapped first part never matches.
        /// </summary>
        private bool IsFoundVisibility(string[] split, PathVisibility visibility)
        {
            if (split == null || !split.Any())
            {
                return false;
            }

            FilesLocation eFileLocation;
            if (!Enum.TryParse<FilesLocation>(split[0], out eFileLocation))
            {
                return false;
            }

            if (eFileLocation == FilesLocation.Client)
            {
                return visibility == PathVisibility.Client;
            }
            else if (eFileLocation == FilesLocation.Installation)
            {
                return visibility == PathVisibility.Installation;
            }
            else if (eFileLocation == FilesLocation.Server)
            {
                return visibility == PathVisibility.Server;
            }
            else if (eFileLocation == FilesLocation.System)
            {
                return visibility == PathVisibility.System;
            }

            return false;
        }

        /// <summary>
        /// Set once in the constructor and never null. Reads of the mode and paths and writes of
        /// SelectedPath all go through it, so it is the state the converter shares with the bound
        /// component.
        /// </summary>
        private IEditPathProvider _provider;
    }
}
