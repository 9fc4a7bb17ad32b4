/*
 * Save-file dialog built like the open-file one, with an extra OverwritePrompt flag forwarded to
 * the framework dialog.
 */
using SolraDex.AlyCE.Shared.IO;
using SolraDex.AlyCE.IO;

namespace SolraDex.AlyCE.UI.Common.IO {
    public class DialogSaveFile: BaseDialogFile {
	#region " Constructor "

        public DialogSaveFile() : base(new FWBO_RESOURCE.CLSFW_DIALOGSAVEFILE()) {
	}
	#endregion

	#region Metodi

        public bool OverwritePrompt {
	    get { return ((FWBO_RESOURCE.CLSFW_DIALOGSAVEFILE)AdaptedDialog).OverwritePrompt; }
            set { ((FWBO_RESOURCE.CLSFW_DIALOGSAVEFILE)AdaptedDialog).OverwritePrompt = value; }
	}

        /// <summary>
        /// Takes FileType rather than the framework enumeration. The framework's numeric result is
        /// cast to UserAction, so the two enumerations must agree value for value.
        /// </summary>
        public UserAction ShowDialog(FileType fileType) {
            return (UserAction)((FWBO_RESOURCE.CLSFW_DIALOGSAVEFILE)AdaptedDialog).ShowDialog(SolraDex.AlyCE.IO.FwboEnums.ToFw(fileType));
        }

	#endregion

	#region Overridden methods

	protected override FWBO_RESOURCE.CLSFW_FILE GetCurrentFile() {
            return ((FWBO_RESOURCE.CLSFW_DIALOGSAVEFILE)AdaptedDialog).File;
	}

	#endregion
    }
}
