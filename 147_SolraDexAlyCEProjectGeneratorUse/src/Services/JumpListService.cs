/*
 * Exposed through MEF as IJumpListService, this class edits the application's Windows jump list:
 * it adds, finds and removes path and task entries and toggles the recent and frequent categories.
 * All instances share one static JumpList attached to the current WPF Application. Each change
 * that alters the list calls Apply, so the shell sees it at once.
 */
using System;
using System.ComponentModel.Composition;
using System.Linq;
using System.Windows;
using System.Windows.Shell;

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Services
{
    [Export(typeof (IJumpListService))]
    public class JumpListService : IJumpListService
    {
        /// <summary>
        /// Static, so every instance MEF creates edits the same list.
        /// </summary>
        private static readonly JumpList Jumplist;

        /// <summary>
        /// Runs on first use of the type and needs Application.Current to exist then, because the
        /// list is attached to that application object.
        /// </summary>
        static JumpListService()
        {
            Jumplist = new JumpList();
            JumpList.SetJumpList(Application.Current, Jumplist);
        }


        #region IJumpListService Members

        public void AddJumpPath(JumpPath item)
        {
            // The Contains check keeps duplicates out and skips Apply when nothing changed;
            // matching is by the item's Equals, not by its path.
            if (!Jumplist.JumpItems.Contains(item))
            {
                Jumplist.JumpItems.Add(item);
                Jumplist.Apply();
            }
        }

        public JumpPath GetJumpPath(string path)
        {
            // An empty string throws ArgumentNullException here, the same as null.
            if (string.IsNullOrEmpty(path)) throw new ArgumentNullException("path");
            // Returns the first JumpPath whose Path equals the argument exactly, or null when none
            // matches.
            return Jumplist.JumpItems.OfType<JumpPath>().FirstOrDefault(jp => jp.Path == path);
        }

        public void RemoveJumpPath(JumpPath item)
        {
            if (Jumplist.JumpItems.Contains(item))
            {
                Jumplist.JumpItems.Remove(item);
                Jumplist.Apply();
            }
        }

        public void AddJumpTask(JumpTask task)
        {
            if (!Jumplist.JumpItems.Contains(task))
            {
                Jumplist.JumpItems.Add(task);
                Jumplist.Apply();
            }
        }

        public JumpTask GetJumpTask(string title)
        {
            if (string.IsNullOrEmpty(title)) throw new ArgumentNullException("title");
            // Matches on Title with exact, case-sensitive string equality; returns null when no
            // task matches.
            return Jumplist.JumpItems.OfType<JumpTask>().FirstOrDefault(jt => jt.Title == title);
        }

        public void RemoveJumpTask(JumpTask task)
        {
            if (Jumplist.JumpItems.Contains(task))
            {
                Jumplist.JumpItems.Remove(task);
                Jumplist.Apply();
            }
        }

        #endregion

        #region Implementation of IJumpListService

        /// <summary>
        /// Explicit interface implementation: this property is reachable only through an
        /// IJumpListService reference, and each set applies the list immediately.
        /// </summary>
        bool IJumpListService.ShowRecentCategory
        {
            get { return Jumplist.ShowRecentCategory; }
            set
            {
                Jumplist.ShowRecentCategory = value;
                Jumplist.Apply();
            }
        }

        bool IJumpListService.ShowFrequentCategory
        {
            get { return Jumplist.ShowFrequentCategory; }
            set
            {
                Jumplist.ShowFrequentCategory = value;
                Jumplist.Apply();
            }
        }

        #endregion
    }
}
