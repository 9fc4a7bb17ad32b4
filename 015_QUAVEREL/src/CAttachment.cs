/*
 * Plain data holder, visible to COM, for one invoice attachment: its name, its optional format and
 * its content text. GetAttachments creates one for each Allegati element and returns them as an
 * array. Nothing here checks or decodes the values.
 */
using System.Runtime.InteropServices;

namespace QUAVEREL
{
    /// <summary>
    /// Attachment.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    // Show in regasm
    [ComVisible(true)]
    public class CAttachment : ICAttachment
    {

        #region Members

        private string nomeAttachment;
        private string formatoAttachment;
        /// <summary>
        /// Holds the Attachment element's text as read, still in base64, not the decoded bytes.
        /// </summary>
        private string attachment;

        #endregion

        #region Properties

        public string Attachment
        {
            get
            {
                return attachment;
            }

            set
            {
                attachment = value;
            }
        }

        public string FormatoAttachment
        {
            get
            {
                return formatoAttachment;
            }

            set
            {
                formatoAttachment = value;
            }
        }

        public string NomeAttachment
        {
            get
            {
                return nomeAttachment;
            }

            set
            {
                nomeAttachment = value;
            }
        }
        #endregion

    }
}
