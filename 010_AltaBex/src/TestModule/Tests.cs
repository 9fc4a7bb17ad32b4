/*
 * Runs a fixed sequence of environment checks one after another on background workers and reports
 * their progress and outcome to the caller. Each Test owns a BackgroundWorker whose DoWork
 * handlers receive the Test itself as e.Argument. A handler signals failure by storing the
 * exception in e.Result and setting RetVal to false. When a worker completes, OnCompleted updates
 * the visibility flags, calls OnTestEnd and, only on success, starts the Test linked through
 * ContinueWith, so one failure stops the chain. UnitTest.InitTest builds and links the list, Start
 * launches its first entry, and UnitTestDispatcher does the listener, socket and RDP work that
 * some checks need.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Threading;
using System.Windows;
using System.Windows.Media;
using apd.Sockets;
using WPFSpark;
using AltaBex.Dispatcher;
using AltaBex.rpt;
using AltaBex.Utilities;
using WPF_Dispatch;

namespace AltaBex.TestModule
{
    /// <summary>
    /// One step of the chain: it holds the display state (Stato, Esito, Colore), the worker that
    /// runs its DoTest handlers and the link to the step that follows it.
    /// </summary>
    public class Test
    {
        public int TestId { get; set; }

        public string Descrizione { get; set; }
        /// <summary>
        /// Visible only while the worker runs: StartTest shows it, and OnCompleted and Reset hide
        /// it again.
        /// </summary>
        public Visibility Stato { get; set; } = Visibility.Collapsed;
        /// <summary>
        /// Becomes Visible once a run completes, whether it passed or failed, and is hidden again
        /// by StartTest and Reset; Colore tells the two outcomes apart.
        /// </summary>
        public Visibility Esito { get; set; } = Visibility.Collapsed;
        /// <summary>
        /// Step to start when this one completes with RetVal still true; null ends the chain here.
        /// UnitTest.InitTest links each entry to the following one.
        /// </summary>
        public Test ContinueWith { get; set; }

        /// <summary>
        /// Called once per completed run, with null on success or the exception from e.Result on
        /// failure. The constructor installs a no-op so it is not null unless a caller assigns
        /// null.
        /// </summary>
        public Action<Test, Exception> OnTestEnd { get; set; }

        /// <summary>
        /// One worker is reused for every run of this step; RunWorkerAsync throws while the worker
        /// is still busy, which is why Reset waits for it to go idle.
        /// </summary>
        private readonly System.ComponentModel.BackgroundWorker _bw;
        /// <summary>
        /// Starts true, is set false by a DoTest handler through RetVal on failure, and is restored
        /// to true only by Reset; StartTest leaves it alone, so a failure persists until Reset.
        /// </summary>
        private bool _retval = true;

        public Test()
        {
            // Progress reporting must be enabled for ReportProgress to work, and cancellation
            // support is what lets Reset call CancelAsync.
            _bw = new System.ComponentModel.BackgroundWorker
            {
                WorkerReportsProgress = true,
                WorkerSupportsCancellation = true
            };
            // Completion is wired once here, while the DoWork and ProgressChanged handlers are
            // added later through the DoTest and CallBackProgress setters.
            _bw.RunWorkerCompleted += OnCompleted;
            OnTestEnd = (test, exception) => { };

        }

        /// <summary>
        /// Runs when the worker finishes, on the context BackgroundWorker captured at start. On
        /// success with a successor, it reports this step's end and then starts the successor; for
        /// example, step 0 passing starts step 1.
        /// </summary>
        private void OnCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            Stato = Visibility.Collapsed;
            Esito = Visibility.Visible;

            if (ContinueWith != null && _retval)
            {
                OnTestEnd(this, null);
                // OnTestEnd returns before the successor is even queued, so listeners see this
                // step end before the next one begins.
                ContinueWith.StartTest();
            }
            else
            {
                // Covers both the last step and any failure. Success reports null; failure passes
                // e.Result as Exception, which becomes null if the handler stored something that
                // is not an Exception.
                if (_retval)
                    OnTestEnd(this, null);
                else
                    OnTestEnd(this, e.Result as Exception);
            }
        }

        /// <summary>
        /// Write-only: DoTest handlers set it false from the worker thread to mark failure, and
        /// OnCompleted and Colore read the value through _retval.
        /// </summary>
        public bool RetVal
        {
            set => _retval = value;
        }

        /// <summary>
        /// Builds a new brush on every read from one of two fixed color strings chosen by _retval;
        /// before any failure, or after Reset, the success color is returned.
        /// </summary>
        public SolidColorBrush Colore
        {
            get 
            {
                SolidColorBrush solidColorBrush = _retval ? (SolidColorBrush)new BrushConverter().ConvertFromString("#FF2D9600") : (SolidColorBrush)new BrushConverter().ConvertFromString("#FFFF0000");
                return (solidColorBrush);
            }
        }

        /// <summary>
        /// Hides Esito, shows Stato and queues the DoTest handlers with this Test as e.Argument,
        /// which is how each handler reaches ReportProgress and RetVal. The returned false carries
        /// no outcome; the result arrives through OnCompleted and OnTestEnd.
        /// </summary>
        public bool StartTest()
        {
            Esito = Visibility.Collapsed;
            Stato = Visibility.Visible;
            _bw.RunWorkerAsync(this);
            return (false);
        }

        /// <summary>
        /// Each assignment adds another ProgressChanged subscription instead of replacing one. The
        /// wrapper passes this Test as the sender, which lets UnitTest.OnProgress cast the sender
        /// back to a Test.
        /// </summary>
        public System.ComponentModel.ProgressChangedEventHandler CallBackProgress
        {
            set => _bw.ProgressChanged += (s, e) => value(this, e);
        }

        /// <summary>
        /// Adds the handler to DoWork; assigning twice makes both handlers run, in order, on each
        /// StartTest.
        /// </summary>
        public System.ComponentModel.DoWorkEventHandler DoTest
        {
            set => _bw.DoWork += value;
        }

        /// <summary>
        /// Returns the step to its initial state so the chain can run again.
        /// </summary>
        public void Reset()
        {
            if (_bw.IsBusy)
            {
                // Only requests cancellation. None of the DoTest handlers in UnitTest check
                // CancellationPending, so the running handler still has to finish by itself.
                _bw.CancelAsync();
                while (_bw.IsBusy)
                {
                    // The worker stops being busy only once its completion has been dispatched
                    // back to the captured context. When Reset runs on the UI thread, pumping the
                    // dispatcher lets that happen; without it the loop would not end. OnCompleted,
                    // and with it OnTestEnd, runs inside this pump.
                    System.Windows.Threading.Dispatcher.CurrentDispatcher.Invoke(System.Windows.Threading.DispatcherPriority.Background, new Action(() => { }));
                    Thread.Sleep(100);
                }
            }
            Stato = Visibility.Collapsed;
            Esito = Visibility.Collapsed;
            // Puts the success flag back so that Colore and the next run start from a passing
            // state.
            RetVal = true;
        }

        /// <summary>
        /// Forwards to the worker: i is the percentage and msg reaches OnProgress as e.UserState.
        /// DoTest handlers call it from the worker thread.
        /// </summary>
        public void ReportProgress(int i,StatusMessage msg)
        {
            _bw.ReportProgress(i, msg);
        }
    }


    /// <summary>
    /// Listener, socket and RDP helpers used by the chained checks. Its instance methods return an
    /// Exception or null instead of throwing, while StartSession throws on a failed exit code.
    /// </summary>
    internal class UnitTestDispatcher
    {
        /// <summary>
        /// Runs RdpClient.exe from the Dispatcher folder with the two '@'-separated parts of rdpPWD
        /// and the domain as arguments, and blocks until it exits. For a value a@b, a is the first
        /// argument and b the second; with no '@', credentials[1] does not exist and an
        /// IndexOutOfRangeException is thrown before the process starts.
        /// </summary>
        public static Exception StartSession()
        {
            string[] credentials = CSettaggi.Settaggi.rdpPWD.Split('@');
            Process p = new Process
            {
                StartInfo =
                {
                    FileName = $"{Common.GetNormalizeVBRPath()}Dispatcher\\RdpClient.exe",
                    Arguments = $"{credentials[0]} {credentials[1]} {CSettaggi.Settaggi.Domain}"
                }
            };
            p.Start();
            p.WaitForExit();
            // Any nonzero exit code counts as a failed session start; exit code 0 returns null.
            if (p.ExitCode != 0)
                throw new Exception("Problemi in avvio sessione RDP !");
            return null;
        }

        /// <summary>
        /// Waits up to 90 seconds for a connection on the given port that sends a
        /// newline-terminated line, then writes that line to the connectiondata file. It returns
        /// null on success and the caught exception otherwise.
        /// </summary>
        public Exception LoadBlancing(string ip,int port)
        {
            ManualResetEvent hEvent = new ManualResetEvent(false);
            Exception ret = null;
            try
            {
                var ipEndPoint = new IPEndPoint(IPAddress.Parse("0.0.0.0"), port);
                var options = new ApdSocketListenerOptions
                {
                    PingTimeout = TimeSpan.FromMilliseconds(30000),
                    SubProtocols = new[] { "websocket" }
                };
                using (var listener = new ApdProxyListener(ipEndPoint, options, null))
                {
                    // Runs for each accepted connection. Every connection that delivers a full
                    // line writes the file and sets hEvent, and the first one to do so ends the
                    // wait.
                    listener.OnConnect += async skc =>
                    {
                        try
                        {
                            string message = "";
                            while (true)
                            {
                                // Each read gets its own five-second cancellation budget, so the
                                // limit applies per chunk, not to the whole line.
                                using (var ctk = new System.Threading.CancellationTokenSource(5000))
                                {
                                    message += await skc.ReadStringAsync(ctk.Token).ConfigureAwait(false);
                                }

                                // Chunks are appended until a '\n' appears. For example, reads of
                                // "abc" then "de\nfg" give message "abcde\nfg", iPos 5 and
                                // firstMsg "abcde\n", which keeps the newline and drops the
                                // trailing "fg".
                                int iPos = message.IndexOf('\n');

                                if (iPos >= 0)
                                {
                                    String firstMsg = message.Substring(0, iPos+1);

                                    // The path is relative, so the file lands in the process's
                                    // current directory, and each successful connection overwrites
                                    // it.
                                    using (StreamWriter sw = new StreamWriter(".\\connectiondata"))
                                    {
                                        sw.Write(firstMsg);
                                        // Breaking inside the using block still disposes the
                                        // writer first, so the file is flushed and closed before
                                        // hEvent is set.
                                        break;
                                    }
                                }
                            }
                            hEvent.Set();
                        }
                        catch (System.Net.Sockets.SocketException ex)
                        {
                            ret = ex;
                        }

                    };
                 
                    listener.Start();
                    // Blocks the calling worker thread for up to 90 seconds; false means no
                    // connection delivered a line in time, and that becomes the thrown and
                    // returned exception.
                    var connected = hEvent.WaitOne(90000);
                    listener.Stop();
                    if (!connected)
                        throw new Exception("Nessuna richiesta di connessione");
                }
            }
            catch (Exception e)
            {
                // Errors from binding, start and timeout all end here and are returned, not
                // thrown; the caller in UnitTest rethrows any non-null result.
                ret = e;
            }

            return (ret);
        }

        /// <summary>
        /// Checks only that a listener can start on ip:port and stop again. Connections get an
        /// empty handler, and because hEvent is never set the listener runs for about one second.
        /// fWs is passed to the listener unchanged, and the method returns null when nothing threw.
        /// </summary>
        public Exception ServerSlave(string ip, int port, bool fWs)
        {
            ManualResetEvent hEvent = new ManualResetEvent(false);
            Exception ret = null;
            try
            {
                var ipEndPoint = new IPEndPoint(IPAddress.Parse(ip), port);
                var options = new ApdSocketListenerOptions
                {
                    SubProtocols = new[] { "websocket" },
                    PingTimeout = TimeSpan.FromMilliseconds(30000)
                };

                using (var listener = new ApdSocketEventListener(ipEndPoint, options, fWs))
                {
                    listener.OnConnect += ws =>
                    {
                    };
                    listener.Start();
                    hEvent.WaitOne(1000);
                    listener.Stop();
                }
            }
            catch (Exception e)
            {
                ret = e;
            }
            return (ret);
        }
    }


    /// <summary>
    /// Owns the ordered list of checks and relays their progress and end notifications to the
    /// caller through OnTestProgress and OnTestEnd.
    /// </summary>
    public class UnitTest
    {
        /// <summary>
        /// OnProgress reads this on every progress event, so it can be replaced at any time.
        /// </summary>
        public Action<Test, StatusMessage> OnTestProgress { get; set; }
        /// <summary>
        /// InitTest copies this delegate into each Test, so it must be set before InitTest; a later
        /// assignment does not reach tests that already exist.
        /// </summary>
        public Action<Test, Exception> OnTestEnd { get; set; }
        /// <summary>
        /// Set by the browser step and closed by the step after it; the two worker lambdas share it
        /// through this field.
        /// </summary>
        private Process _browserPid;

        public UnitTest()
        {
            OnTestEnd = (test, exception) => { };
            OnTestProgress = (test, message) => { };
            // Sets capacity only; the list stays empty until InitTest replaces it.
            TestList = new List<Test>(5);
        }


        public List<Test> TestList { get; set; }


        /// <summary>
        /// Resets every test, waiting for any busy worker, and returns the same list instance.
        /// </summary>
        public List<Test> Reset()
        {
            foreach (var t in TestList)
            {
                t.Reset();
            }
            return (TestList);
        }

        /// <summary>
        /// Starting the first test is enough, because the others follow through ContinueWith as
        /// each one passes. On an empty list, for example before InitTest, nothing happens.
        /// </summary>
        public void Start()
        {
            if (TestList.Count > 0)
            {
                TestList[0].StartTest();
            }
        }

        /// <summary>
        /// Runs synchronously: each Reset waits until its worker is idle. Unlike Reset(), it
        /// returns nothing.
        /// </summary>
        public void StopAsync()
        {
            foreach (var t in TestList)
            {
                t.Reset();
            }
        }


        /// <summary>
        /// Replaces the list with seven chained checks. TestId is the list count before each Add,
        /// so the ids run from 0 to 6 in execution order, and the capacity 4 only presizes the
        /// list.
        /// </summary>
        public void InitTest()
        {
            TestList = new List<Test>(4);
            TestList.Add(new Test{ TestId = TestList.Count,
                                   Descrizione = "Avvio servizio HTTP Server",
                                   CallBackProgress = OnProgress,
                                   OnTestEnd = OnTestEnd, 
                                   DoTest = (a, e) =>
                                         {
                                             // Each handler gets its own Test back from
                                             // e.Argument, which StartTest supplied.
                                             var test = e.Argument as Test;
                                             StatusMessage message = new StatusMessage("HTTP SERVER >>>", true);
                                             if (test != null)
                                             {
                                                 test.ReportProgress(0, message);
                                                 try
                                                 {
                                                     message.Message = $"Avvio servizio su {CSettaggi.Settaggi.WebServerIp}:{CSettaggi.Settaggi.WebServerPort}";
                                                     test.ReportProgress(0, message);
                                                     // The sleeps only pace the messages so they can be
                                                     // read; this handler starts nothing itself.
                                                     Thread.Sleep(800);

                                                     message.Message = "Avvio servizio: OK";
                                                     test.ReportProgress(0, message);
                                                     Thread.Sleep(200);
                                                 }
                                                 catch(Exception ex)
                                                 {
                                                     // All handlers follow this convention: the exception
                                                     // goes to e.Result for OnCompleted, and RetVal false
                                                     // stops the chain.
                                                     e.Result = ex;
                                                     test.RetVal = false;;
                                                 }
                                             }
                                         }
            });

            TestList.Add(new Test { TestId = TestList.Count, Descrizione = "Attesa avvio browser",
                                    CallBackProgress = OnProgress, OnTestEnd = OnTestEnd,

                                    DoTest = (a, e) =>
                                    {
                                        var test = e.Argument as Test;

                                        try
                                        {
                                            // Renders the test page from the testhtml template,
                                            // writes it under the www folder of the normalized
                                            // path, and opens it with iexplore.exe at the
                                            // configured web server address.
                                            string html = new testhtml().TransformText();

                                            System.IO.File.WriteAllText(Common.GetNormalizeVBRPath() + @"www\testpolyedro.html", html);
                                            // The started process is kept so the next step can
                                            // close it.
                                            _browserPid=Process.Start("iexplore.exe", $"http://{CSettaggi.Settaggi.WebServerIp}:{ CSettaggi.Settaggi.WebServerPort}/www/testpolyedro.html");
                                        }
                                        catch (Exception ex)
                                        {
                                            e.Result = ex;
                                            // This handler reports no progress messages, and only
                                            // its exception path touches RetVal.
                                            if (test != null) test.RetVal = false; 
                                        }
                                    }
            });

            TestList.Add(new Test { TestId = TestList.Count, Descrizione = "Attesa avvio \"Nuova workarea\" da Polyedro", CallBackProgress = OnProgress, OnTestEnd = OnTestEnd,
                                 DoTest = (a, e) =>
                                 {
                                     var test = e.Argument as Test;
                                     // Without load balancing, the try block does nothing after
                                     // the header and the step passes.
                                     StatusMessage message = new StatusMessage("DISPATCHER MASTER >>>", true);

                                     if (test != null)
                                     {
                                         test.ReportProgress(0, message);
                                         try
                                         {
                                             // Only with load balancing does this step wait, for
                                             // up to 90 seconds, for a connection on ServerPort
                                             // through LoadBlancing.
                                             if (CSettaggi.Settaggi.EnableLoadBalacing)
                                             {
                                                 message.Message =
                                                     $"Attesa richiesta su {CSettaggi.Settaggi.ServerIp}:{CSettaggi.Settaggi.ServerPort}";
                                                 test.ReportProgress(0, message);

                                                 UnitTestDispatcher unitTestDispatcher = new UnitTestDispatcher();
                                                 Exception ex = unitTestDispatcher.LoadBlancing(
                                                     CSettaggi.Settaggi.ServerIp,
                                                     CSettaggi.Settaggi.ServerPort);
                                                 if (ex != null)
                                                 {
                                                     // Rethrowing moves the returned exception into the
                                                     // common catch so that it lands in e.Result.
                                                     throw ex;
                                                 }

                                                 message.Message = "Connessione con Portale: OK";
                                                 test.ReportProgress(0, message);
                                                 Thread.Sleep(200);
                                             }
                                         }
                                         catch (Exception ex)
                                         {
                                             e.Result = ex;
                                             test.RetVal = false; ;
                                         }

                                     }

                                     // Runs whatever the outcome above: it asks the browser to
                                     // close its main window, allows one second, then kills it.
                                     // Any exception here is swallowed, including one from a null
                                     // _browserPid when the browser step stored nothing.
                                     try
                                     {
                                         _browserPid.CloseMainWindow();
                                         if(!_browserPid.WaitForExit(1000))
                                             _browserPid.Kill();
                                     }
                                     catch (Exception)
                                     {
                                         // ignored
                                     }
                                 }
            });

            TestList.Add(new Test
            {
                TestId = TestList.Count,
                Descrizione = "Avvio servizio Dispatcher Slave",
                CallBackProgress = OnProgress,
                OnTestEnd = OnTestEnd,
                DoTest = (a, e) =>
                {
                    var test = e.Argument as Test;
                    StatusMessage message = new StatusMessage("DISPATCHER SLAVE TEST >>>", true);

                    if (test != null)
                    {
                        test.ReportProgress(0, message);
                        Thread.Sleep(200);
                        try
                        {
                            // ServerPort is the default. With load balancing and a local RDP
                            // server, the next port is used instead; for example, 8080 becomes
                            // 8081.
                            int port = CSettaggi.Settaggi.ServerPort;
                            if (CSettaggi.Settaggi.EnableLoadBalacing)
                            {
                                if (!CSettaggi.Settaggi.RdpServerIp.Equals("localhost"))
                                {
                                    // With load balancing and a non-local RDP server, the step
                                    // returns early and counts as passed, since RetVal stays true.
                                    return;
                                }
                                else
                                {
                                    port++;
                                }
                            }

                            message.Message = $"Test avvio SLAVE {"127.0.0.1"}:{port}";
                            test.ReportProgress(0, message);

                            UnitTestDispatcher unitTestDispatcher = new UnitTestDispatcher();
                            Exception ex = unitTestDispatcher.ServerSlave("127.0.0.1",
                                port, CSettaggi.Settaggi.EnableWebSocket);
                            if (ex != null)
                            {
                                throw ex;
                            }

                            message.Message = "Avvio servizio: OK";
                            test.ReportProgress(0, message);
                            Thread.Sleep(200);
                        }
                        catch (Exception ex)
                        {
                            e.Result = ex;
                            test.RetVal = false; ;
                        }

                    }
                }
            });

            TestList.Add(new Test{ TestId = TestList.Count, Descrizione = "Test connessione a DB Polyedro", CallBackProgress = OnProgress, OnTestEnd = OnTestEnd, DoTest = (a, e) =>
            {
                var test = e.Argument as Test;
                StatusMessage message = new StatusMessage("CONNESSIONE CON DB PORTALE >>>", true);

                if (test != null)
                {
                    test.ReportProgress(0, message);
                    Thread.Sleep(200);
                    try
                    {
                        message.Message =$"Connessione a DataBase : {CSettaggi.Settaggi.TpdbServerIp}:{CSettaggi.Settaggi.TpdbServerPort}";
                        test.ReportProgress(0, message);

                        // The four settings are passed through unchanged; an exception from
                        // Connect or the following query fails the step through the catch below.
                        CPostgreSql.Instance.Connect(CSettaggi.Settaggi.TpdbServerIp, CSettaggi.Settaggi.TpdbServerPort,
                            CSettaggi.Settaggi.TpdbServerUp, CSettaggi.Settaggi.TpdbServerDb);

                        message.Message = "Connessione: OK";
                        test.ReportProgress(0, message);

                        message.Message = "Esecuzione query";
                        test.ReportProgress(0, message);

                        CPostgreSql.Instance.ExecCommand("");

                        message.Message = "Esecuzione query: OK";
                        test.ReportProgress(0, message);

                        message.Message = "Connessione con DB portale: OK";
                        test.ReportProgress(0, message);
                        Thread.Sleep(200);
                    }
                    catch (Exception ex)
                    {
                        e.Result = ex;
                        test.RetVal = false; ;
                    }

                }
            } });

            TestList.Add(new Test { TestId = TestList.Count, Descrizione = "Test avvio sessione RDP", CallBackProgress = OnProgress, OnTestEnd = OnTestEnd, DoTest = (a, e) =>
            {
                var test = e.Argument as Test;
                StatusMessage message = new StatusMessage("CONNESSIONE RDP >>>", true);

                if (test != null)
                {
                    test.ReportProgress(0, message);
                    Thread.Sleep(200);
                    // When EnableLegacy is off, the step ends after the header and passes.
                    if (!CSettaggi.Settaggi.EnableLegacy) return;
                    try
                    {
                        message.Message = $"Avvio sessione : {CSettaggi.Settaggi.ServerIp}:{CSettaggi.Settaggi.RdpServerPort}";
                        test.ReportProgress(0, message);

                        // StartSession throws instead of returning an exception, so a nonzero exit
                        // code lands in the catch below.
                        UnitTestDispatcher.StartSession();

                        message.Message = "Test sessione RDP: OK";
                        test.ReportProgress(0, message);
                        Thread.Sleep(200);
                    }
                    catch (Exception ex)
                    {
                        e.Result = ex;
                        test.RetVal = false; ;
                    }
                }
            }
            });

            // Last link: it has no ContinueWith, so its OnTestEnd call ends the run.
            TestList.Add(new Test { TestId = TestList.Count, Descrizione = "Fine test", CallBackProgress = OnProgress, OnTestEnd = OnTestEnd, DoTest = (a, e) =>
            {
                var test = e.Argument as Test;
                StatusMessage message = new StatusMessage("Test conclusi con successo",true);

                if (test != null)
                    test.ReportProgress(0, message);
            }
            });

            // Links each test to the next; with seven entries this sets six links, from 0→1 to
            // 5→6. It must run after every Add, since Start only starts entry 0.
            for (int i = 1; i < TestList.Count; i++)
                TestList[i-1].ContinueWith = TestList[i];

        }

        /// <summary>
        /// Receives the wrapped ProgressChanged events, whose sender is the Test set in
        /// CallBackProgress, and whose UserState is the StatusMessage given to ReportProgress.
        /// Either cast yields null for any other type.
        /// </summary>
        private void OnProgress(object sender, System.ComponentModel.ProgressChangedEventArgs e)
        {
            OnTestProgress(sender as Test, e.UserState as StatusMessage);
        }
    }
}
