using System.Drawing;
using System.Windows.Forms;

namespace AdminConsole.UI
{
    /// <summary>Shared objects and settings of the console; the main form fills in the controls.</summary>
    public static class Constants
    {
        public static keyboard KeyBoard;
        public static Font StdFont;
        /// <summary>Context menu of the session nodes (open the session view).</summary>
        public static ContextMenuStrip ContextMenuStrip;
        /// <summary>Milliseconds allowed for each HTTP request to a master or a dispatcher.</summary>
        public static int Httptimeout = 5000;
        /// <summary>UDP port on which the log viewer receives the dispatcher's log events.</summary>
        public static int LogViewerPort = 9999;
    }
}
