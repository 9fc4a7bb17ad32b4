/*
 * Declares the options and provider contract for a path-editing control: which path locations it
 * offers, how a path is formatted, whether its dialog opens or saves, and a call that starts a
 * server-side dialog.
 */
using System;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Shared.IO;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;

namespace SolraDex.AlyCE.UI.Components {
    /// <summary>
    /// Values are distinct powers of two so locations combine, e.g. Server | Client = 6.
    /// </summary>
    [Flags]
    public enum PathVisibility {
        Installation = 1,
        Server = 2,
        Client = 4,
        System = 8
    }

    public enum PathFormat {
        EditPathMode,
        AbsolutePathMode
    }

    public enum DialogType {
        Open,
        Save
    }

    interface IEditPathProvider : IComplexControlService, IWithBinderService {
        PathVisibility PathVisibilityConfiguration { get; }
        FileType FileType {get;}
        DialogType DialogType {get;}
        string DialogFileName {get;}
        string DialogFilters {get;}
        bool OverwritePrompt {get;}

        RangeValuesList AvailablePaths { get; }
        RangeValueItem SelectedPath { get; set; }
        object Value {get;}
        PathFormat PathFormat {get;}

        void StartServerDialog(bool isFolder, string currentPath,  string fileName, string filters, string parentPath);
        bool Enabled { get; }
        IFolder Folder { set;}
        IFile File { set;}
    }
}
