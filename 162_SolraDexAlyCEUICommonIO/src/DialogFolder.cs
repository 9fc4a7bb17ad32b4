/*
 * Folder picker built on BaseDialog that creates its own framework folder dialog. After
 * ShowDialog, Folder wraps the selected folder in a FolderAdapter.
 */
using SolraDex.AlyCE.Shared.IO;
using SolraDex.AlyCE.IO;

namespace SolraDex.AlyCE.UI.Common.IO {
    public class DialogFolder: BaseDialog {
	#region " Constructor "

	public DialogFolder(): base(new FWBO_RESOURCE.CLSFW_DIALOGFOLDER()) {
	}

	#endregion

	#region Metodi

	public IFolder Folder {
	    get {
		return new FolderAdapter((AdaptedDialog as FWBO_RESOURCE.CLSFW_DIALOGFOLDER).Folder);
	    }
	}

        public override UserAction ShowDialog() {
            return (UserAction)(AdaptedDialog as FWBO_RESOURCE.CLSFW_DIALOGFOLDER).ShowDialog();
        }

        #endregion
    }
}
