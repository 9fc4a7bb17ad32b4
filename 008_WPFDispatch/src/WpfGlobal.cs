/*
 * Static fields shared across the application. Only ServerSignal is created here, as a
 * ManualResetEvent that starts unset and, once set, releases every waiter until reset; the other
 * fields stay null until assigned.
 */
using System.Collections.Generic;
using AxMSTSCLib;
using QuaveVan;
using System.Threading;
using System;

namespace WPF_Dispatch
{
    internal class WpfGlobal
    {
        public static RdpSessionManager GlRdpSessionManager;
        public static CPerformace GPerformance;
        public static Func<bool> RestartServer;

      
        public static LoadBalanceServer LoadBalancer;
        /// <summary>
        /// Evento globale di notifica chiusura applicazione
        /// </summary>
        public static EventWaitHandle ServerSignal = new ManualResetEvent(false);
        public static List<AxMsRdpClient6NotSafeForScripting> HRdp = null;
        public static CPostgreSql GlPostgreSql = null;
    }
}
