/*
 * Wraps a framework dialog object and forwards the default directory and title to it. The result
 * of its ShowDialog is cast to UserAction. Subclasses pass their concrete dialog to this
 * constructor and reach it again through AdaptedDialog.
 */
using System;
using SolraDex.AlyCE.Shared.IO;

namespace SolraDex.AlyCE.UI.Common.IO {
    public abstract class BaseDialog: IDialog {
	#region " Private fields "

	private FWBO_RESOURCE.CLSFW_DIALOGBASE _dialog;

	#endregion

        #region " Constructor "

        /// <summary>
        /// Rejects null, so every forwarding member can use the wrapped dialog without its own
        /// check.
        /// </summary>
        internal BaseDialog(FWBO_RESOURCE.CLSFW_DIALOGBASE dialog) {
	    if (dialog == null) {
		throw new ArgumentNullException("dialog");
	    }

	    _dialog = dialog;
	}

        #endregion

	#region Metodi

        public string DefaultDirectory {
            get { return _dialog.DirectoryDefault; }
            set { _dialog.DirectoryDefault = value; }
        }
 
        public string Title {
            get { return _dialog.Title; }
            set { _dialog.Title = value; }
        }
 
        public virtual UserAction ShowDialog() {
            return (UserAction)_dialog.ShowDialog();
        }

	#endregion

	#region " Protected members "

	protected object AdaptedDialog {
	    get { return _dialog; }
	}

	#endregion
    }
}
