/*
 * Adds file-dialog settings to BaseDialog: filters, default file name, default extension and
 * filter index go to a second, more specific reference to the same framework object. The chosen
 * file comes from the abstract GetCurrentFile, which each concrete dialog implements against its
 * own type, and is wrapped in a FileAdapter.
 */
using System;
using SolraDex.AlyCE.Shared.IO;
using SolraDex.AlyCE.IO;

namespace SolraDex.AlyCE.UI.Common.IO {
    public abstract class BaseDialogFile: BaseDialog {
	#region " Private fields "

	/// <summary>
	/// Holds the same object passed to the base constructor, typed so the file-specific members
	/// need no cast.
	/// </summary>
	private FWBO_RESOURCE.CLSFW_DIALOGFILEBASE _dialog;

        #endregion

	#region " Constructor "

	internal BaseDialogFile(FWBO_RESOURCE.CLSFW_DIALOGFILEBASE dialog): base(dialog) {
	    if (dialog == null) {
		throw new ArgumentNullException("dialog");
	    }
		
	    _dialog = dialog;
	}

        #endregion 

        #region Metodi

        public void AddFilter(string type, string exttype) {
            _dialog.AddFilter(type, exttype);
        }
 
        public void SetFiltersByString(string filters) {
            _dialog.SetFiltersByString(filters);
        }

        /// <summary>
        /// Returns null when there is no current file, rather than wrapping a null.
        /// </summary>
        public IFile File {
            get {
                FWBO_RESOURCE.CLSFW_FILE file = GetCurrentFile();
                if (file == null) {
                    return null;
                } else {
                    return new FileAdapter(file);
                }
            }
        }
 
        public string DefaultFileName {
            get { return _dialog.DefaultFileName; }
            set { _dialog.DefaultFileName = value; }
        }
 
        public string ExtensionDefault {
            get { return _dialog.ExtensionDefault; }
            set { _dialog.ExtensionDefault = value; }
        }
 
        public int FilterDefault {
            get { return _dialog.FilterDefault; }
            set { _dialog.FilterDefault = value; }
        }

	#endregion

	#region Metodi astratti

	protected abstract FWBO_RESOURCE.CLSFW_FILE GetCurrentFile();

	#endregion
    }
}
