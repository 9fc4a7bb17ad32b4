/*
 * Nancy module under /nancy that serves diagnostic, admin and threading test routes on top of
 * SecureModule. One route rebuilds the caller's full URL from the raw OWIN environment. The admin
 * routes check a role claim before they read or replace the configuration held by CServerConfig.
 * The test routes block on a shared scheduler, start a detached STA thread, or post to the
 * injected data flow bus, and the static fields are shared by all requests.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Security.Claims;
using System.Security.Principal;
using System.Threading;
using System.Threading.Tasks;
using Microsoft.Owin;
using Nancy;
using Nancy.Owin;
using WebApi.Shared;
using WebApiNancyExtensions;
using System.Collections.Generic;
using System.Threading.Tasks.Dataflow;
using SolraDex.FenriVia.WFO.Shared;
using System.Threading.Tasks.Schedulers;

namespace SolnoVio.Core.Module
{
    public class HomeModule : SecureModule
    {
        private static int _counter;
        /// <summary>
        /// Shared by every request, so at most the scheduler's 10 threads run /test_thread work at
        /// once and further calls wait in its queue.
        /// </summary>
        static readonly TaskScheduler Scheduler = new StaTaskScheduler(10);
        static readonly Random Rnd = new Random();
        
        public HomeModule(IDataFlowBus bus) : base("/nancy")
        {
            Get["/"] = args =>
            {
                var env = Context.GetOwinEnvironment();
                var requestBody = (Stream)env["owin.RequestBody"];
                var requestHeaders =
                    (IDictionary<string, string[]>)env["owin.RequestHeaders"];

                var requestMethod = (string)env["owin.RequestMethod"];
                var requestPath = (string)env["owin.RequestPath"];
                var requestPathBase = (string)env["owin.RequestPathBase"];
                var requestProtocol = (string)env["owin.RequestProtocol"];
                var requestQueryString = (string)env["owin.RequestQueryString"];
                var requestScheme = (string)env["owin.RequestScheme"];
                var responseBody = (Stream)env["owin.ResponseBody"];

                var responseHeaders =
                    (IDictionary<string, string[]>)env["owin.ResponseHeaders"];

                var owinVersion = (string)env["owin.Version"];
                var callCancelled = (CancellationToken)env["owin.CallCancelled"];

                var callUri = string.Format("{0}://{1}{2}{3}",
                    (string)env["owin.RequestScheme"],
                    requestHeaders["Host"].First(),
                    (string)env["owin.RequestPathBase"],
                    (string)env["owin.RequestPath"]);

                // The question mark is added only for a non-empty query, so a plain request has no
                // trailing '?'.
                if (!Equals(env["owin.RequestQueryString"], ""))
                    callUri += "?" + (string)env["owin.RequestQueryString"];

                return string.Format("{0} {1}", requestMethod, callUri);
                            };

            Get["/admin"] = _ =>
            {
                // Only a role claim equal to "admin" passes; any other returned value, null
                // included, answers 403 before anything else runs.
                var claim = Principal.GetClaim("webapi:infrastructure:role");
                if (claim != "admin")
                {
                    return HttpStatusCode.Forbidden;
                }
                return string.Format("Hello {0} ! You are in admin path", Principal.Identity.Name);
            };

            Get["/admin/getconfig"] = _ =>
            {
                var claim = Principal.GetClaim("webapi:infrastructure:role");
                if (claim != "admin")
                {
                    return HttpStatusCode.Forbidden;
                }
                return CServerConfig.Config.ToJson();
            };

            Post["/admin/setconfig"] = _ =>
            {
                var claim = Principal.GetClaim("webapi:infrastructure:role");
                if (claim != "admin")
                {
                    return HttpStatusCode.Forbidden;
                }
                CServerConfig.Load(Context.Request.Form["config"]);
                // The flag defaults to true when the field is absent; bool.Parse accepts only true
                // or false, in any letter case, and throws otherwise.
                var crypted = true;
                if (Context.Request.Form["crypted"] != null)
                {
                    crypted = bool.Parse(Context.Request.Form["crypted"]);
                }
                // Save gets the inverse of the flag: absent or "true" passes false, and "false"
                // passes true.
                CServerConfig.Save(!crypted); 
                return CServerConfig.Config.ToJson();
            };

            Get["/authenticated"] = _ =>
            {

                if (!IsAuthenticated)
                {
                    return HttpStatusCode.Forbidden;
                }

                return string.Format("Hello {0} ! You are in authenticated path", Principal.Identity.Name);
            };

            Get["/test_thread"] = _ =>
              {

                  var idx = ++_counter;
                  Action doActionAsync = () =>
                    {
                        // Try to maximize thread-changes
                        int delta = Rnd.Next(1, 1000);
                        // Next's upper bound is exclusive, so delta is 1 to 999 ms; the id is read
                        // once, so both log lines show the same id.
                        int threadId = Thread.CurrentThread.ManagedThreadId;
                        Console.WriteLine("BEFORE test_thread: {0} => Id={1}, Millis={2}", idx, threadId , delta);
                        Thread.Sleep(TimeSpan.FromMilliseconds(delta));
                        Console.WriteLine("AFTER  test_thread: {0} => Id={1}, Millis={2}", idx, threadId , delta);
                    };
                  Task t = Task.Factory.StartNew(doActionAsync, 
                                        CancellationToken.None,
                                        TaskCreationOptions.None,
                                        Scheduler);
                  Console.WriteLine("test_thread {0} started", idx);
                  // Blocks the request thread until the sleep ends, so the 200 is sent only after
                  // the task finishes.
                  t.Wait();
                  Console.WriteLine("test_thread {0} terminated", idx);

                  return HttpStatusCode.OK;
              };

            Get["/test_thread_old"] = _ =>
            {

                // The delegate returns at its first await, so the thread ends almost at once and
                // the 300 ms delay completes wherever it resumes.
                var thread = new Thread(async o => await Task.Delay(300));
                // Must precede Start; a false result only logs a warning and the thread still
                // starts.
                var result = thread.TrySetApartmentState(ApartmentState.STA);

                if (!result)
                {
                    if (HostLog.IsWarnEnabled())
                        HostLog.Warn(String.Format("application_notify => TrySetApartmentState(ApartmentState.STA) failed: GetApartmentState => '{0}'", thread.GetApartmentState()));
                }
                else
                {
                    if (HostLog.IsDebugEnabled())
                        HostLog.Debug("application_notify =>TrySetApartmentState(ApartmentState.STA) OK");
                }

                thread.Start();

                return HttpStatusCode.Accepted;
            };

            // The true flag registers an async handler that takes the context and a cancellation
            // token.
            Get["/test_thread_async", true] = async (cx, ct) =>
            {
                await Task.Yield();

                // Posts a null request into the bus buffer, ignores Post's result and replies 202
                // without waiting.
                bus.GetBuffer().Post((IRequest)null);

                return HttpStatusCode.Accepted;
            };
        }
    }
}
