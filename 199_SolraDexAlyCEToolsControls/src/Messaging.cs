using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.Tools.Controls.Messaging
{
    /// <summary>
    /// Tells that a long operation started (IsUIEnabled true, with its text) or ended (false, empty
    /// text).
    /// </summary>
    public class WorkingNotificationMessage
    {
        public WorkingNotificationMessage(bool isUIEnabled, string notification)
        {
            IsUIEnabled = isUIEnabled;
            Notification = notification;
        }

        public bool IsUIEnabled { get; private set; }
        public string Notification { get; private set; }
    }

    /// <summary>Tells of an error to show; an empty notification clears it.</summary>
    public class ErrorNotificationMessage
    {
        public ErrorNotificationMessage(string notification)
        {
            Notification = notification;
        }

        public string Notification { get; private set; }
    }

    /// <summary>
    /// Hands the working and error notifications of any view model to every live listener (the
    /// main view model shows them in its status bar). Listeners are held weakly, so a view model
    /// that is no longer shown is not kept alive.
    /// </summary>
    public static class StatusMessenger
    {
        private static readonly List<WeakReference> Listeners = new List<WeakReference>();

        public static void Register(IStatusListener listener)
        {
            lock (Listeners)
                Listeners.Add(new WeakReference(listener));
        }

        public static void Send(WorkingNotificationMessage message)
        {
            foreach (var listener in LiveListeners())
                listener.OnWorkingStatus(message);
        }

        public static void Send(ErrorNotificationMessage message)
        {
            foreach (var listener in LiveListeners())
                listener.OnErrorStatus(message);
        }

        private static List<IStatusListener> LiveListeners()
        {
            var live = new List<IStatusListener>();
            lock (Listeners)
            {
                Listeners.RemoveAll(w => !w.IsAlive);
                foreach (var w in Listeners)
                {
                    var l = w.Target as IStatusListener;
                    if (l != null) live.Add(l);
                }
            }
            return live;
        }
    }

    /// <summary>Receives the status notifications sent through <see cref="StatusMessenger"/>.</summary>
    public interface IStatusListener
    {
        void OnWorkingStatus(WorkingNotificationMessage message);
        void OnErrorStatus(ErrorNotificationMessage message);
    }
}
