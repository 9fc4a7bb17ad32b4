/*
 * Open-file dialog whose ShowDialog overload turns the shared FileType into the framework value
 * through FwboEnums.ToFw before showing. GetCurrentFile reads the framework dialog's File so the
 * inherited File property can wrap it.
 */
using SolraDex.AlyCE.Shared.IO;

namespace SolraDex.AlyCE.UI.Common.IO {
    public class DialogOpenFile: BaseDialogFile {
	#region " Constructor "

        public DialogOpenFile(): base(new FWBO_RESOURCE.CLSFW_DIALOGOPENFILE()) {
	}

	#endregion

	#region Metodi

        public UserAction ShowDialog(FileType fileType) {
            return (UserAction)((FWBO_RESOURCE.CLSFW_DIALOGOPENFILE)AdaptedDialog).ShowDialog(SolraDex.AlyCE.IO.FwboEnums.ToFw(fileType));
        }

	#endregion

	#region " Overridden methods "

        protected override FWBO_RESOURCE.CLSFW_FILE GetCurrentFile() {
            return ((FWBO_RESOURCE.CLSFW_DIALOGOPENFILE)AdaptedDialog).File;
        }

	#endregion
    }
}
