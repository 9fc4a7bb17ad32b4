using System;

namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A modal message box on the client. Flags combine the buttons and the icon as the client
    /// expects them (the Visual Basic message box values); the pressed button comes back as a
    /// <see cref="Result"/> through <see cref="Callback"/>.
    /// </summary>
    public class TMSMessageBox : BaseMessageControl
    {
        [Flags]
        public enum Style
        {
            OKOnly = 0,
            OKCancel = 1,
            AbortRetryIgnore = 2,
            YesNoCancel = 3,
            YesNo = 4,
            RetryCancel = 5,
            Critical = 16,
            Error = Critical,
            Question = 32,
            Exclamation = 48,
            Information = 64
        }

        public enum Result
        {
            Ok = 1,
            Cancel = 2,
            Abort = 3,
            Retry = 4,
            Ignore = 5,
            Yes = 6,
            No = 7
        }

        public string Title { get; set; }

        public Style Flags { get; set; }

        /// <summary>
        /// Called once with the button the user pressed; the controller clears it before the call.
        /// </summary>
        public Action<Result> Callback { get; set; }
    }
}
