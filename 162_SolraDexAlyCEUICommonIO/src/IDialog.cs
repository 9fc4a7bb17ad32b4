/*
 * Members shared by every dialog wrapper: the starting directory, the title, and showing the
 * dialog for a UserAction.
 */
using SolraDex.AlyCE.Shared.IO;

namespace SolraDex.AlyCE.UI.Common.IO {
    interface IDialog {
        #region " Metodi "

        string DefaultDirectory { get;set; }
 
        string Title { get;set; }

        UserAction ShowDialog();

        #endregion
    }
}
