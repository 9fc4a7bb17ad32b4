/*
 * Holds the application's NLog loggers as static fields, which stay null until assigned, so each
 * must be set before anything logs through it.
 */
using NLog;

namespace WPF_Dispatch
{
    internal class CGlobalLog
    {
        public static Logger Globallog;
        public static Logger Iolog;
        public static Logger Hwlog;
        public static Logger Wslog;
        public static Logger Nplog;
        public static Logger Rdplog;
        public static Logger Weblog;
        public static Logger Gwlog;
        public static Logger Lblog;
    }
}
