using System.Collections.Generic;

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Windows.Infrastructure
{
    using System.Linq;
    using System.Windows;

    /// <summary>
    /// Keeps every window it has shown in a static list so windows of one type can be closed before
    /// another is shown.
    /// </summary>
    public class WindowManager
    {
        /// <summary>
        /// Windows opened
        /// </summary>
        static readonly List<Window> OpenedWindows = new List<Window>();

        /// <summary>
        /// Adds the specified window to the list of opened windows
        /// </summary>
        /// <param name="window">Window to add</param>
        /// <param name="singleInstance">Close the current instance of window, if already opened.</param>
        public static void Show<TWindow>(TWindow window, bool singleInstance = false)
            where TWindow : Window
        {
            if (singleInstance)
                CloseOpenedWindows<TWindow>();

            ShowWindow(window, false);
        }

        private static bool? ShowWindow<TWindow>(TWindow window, bool modal)
            where TWindow : Window
        {
            // Windows are added here and removed from the list once they have closed.
            OpenedWindows.Add(window);
            window.Closed += (sender, args) => OpenedWindows.Remove(window);
            if (modal)
            {
                return window.ShowDialog();
            }
            window.Show();
            return null;
        }

        private static void CloseOpenedWindows<TWindow>() where TWindow : Window
        {
            // ToList copies the matches first, so the list is not enumerated while closing windows
            // changes state.
            foreach (var closed in OpenedWindows.OfType<TWindow>().ToList())
                ((Window)closed).Close();
        }

        public static bool? ShowModal<TWindow>(TWindow window, bool singleInstance = false)
            where TWindow : Window
        {
            if (singleInstance)
                CloseOpenedWindows<TWindow>();

            return ShowWindow(window, true);
        }
    }
}
