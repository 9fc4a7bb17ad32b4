/*
 * Gets or creates the COM objects that the business layer needs, wraps them in typed interop
 * classes, and releases them again, logging each step's duration at Info level. Every method first
 * takes the session's COM wrapper. The licence object comes from the wrapper as a global object
 * looked up by name. A configuration object is created under a caller-chosen key, and
 * ReleaseConfCommObject must later be called with that same key.
 */
using System;
using System.Diagnostics;
using SolraDex.AlyCE.Interop;

namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
	internal static class COMUtility
	{
		//*************************************************************************************
		#region Fields

		private static readonly SolraDex.AlyCE.Shared.Diagnostics.ILogManager Logger =
			SolraDex.AlyCE.Services.FrameworkServices.Logger;
		
        /// <summary>
        /// Name passed to GetGlobalObject to fetch the licence object.
        /// </summary>
        private static readonly string GCLS_LICENZE = "Gcls_LICENZE";
		
#endregion
		//*************************************************************************************
		#region Public methods

        /// <summary>
        /// Create if needed the COM object Gcls_LICENZE.
        /// </summary>
        /// <returns>The CLSCM_LICENZE COM object.</returns>
        public static CLSCM_LICENZE CreateLicenzeObject()
        {
            // The wrapper is resolved from the current framework session, so the COM objects
            // belong to that session.
            var comWrapper = SolraDex.AlyCE.Interop.ComUtility.TakeComWrapper(SolraDex.AlyCE.Services.FrameworkServices.Session);
            
            var sw = Stopwatch.StartNew();
            object comObject = comWrapper.GetGlobalObject(GCLS_LICENZE); 
            sw.Stop();

            if (Logger.IsInfoEnabled())
            {
               Logger.Info("COMObject '{0}' created in '{1}'", GCLS_LICENZE, sw.Elapsed);
            }
            
            // Start resumes the stopwatch without resetting it, so the Elapsed logged after
            // wrapping includes the earlier GetGlobalObject time.
            sw.Start();
            var licenzeObject = COMWrapper.Wrap<CLSCM_LICENZE>(comObject);
            sw.Stop();

            if (Logger.IsInfoEnabled())
            {
               Logger.Info("Wrap '{0}' completed in '{1}'", typeof(CLSCM_LICENZE), sw.Elapsed);
            }

            return licenzeObject;
        }

        /// <summary>
        /// Create if needed the COM object key.
        /// </summary>
        /// <returns>The key COM object.</returns>
        public static CLSCM_CONFCOMM CreateConfCommObject(string key)
        {
            // An empty key is rejected like a null one, both with ArgumentNullException.
            if (string.IsNullOrEmpty(key))
            {
                throw new ArgumentNullException("key");
            }

            var comWrapper = SolraDex.AlyCE.Interop.ComUtility.TakeComWrapper(SolraDex.AlyCE.Services.FrameworkServices.Session);
            
            var sw = Stopwatch.StartNew();

            // The key names the created instance; the two extra names are the members that
            // ReleaseConfCommObject later clears under the same key.
            var comObject = comWrapper.CreateComObject("CMBO_CONFCOMM.CLSCM_CONFCOMM", key, "ActiveInterface", "ConnectionADO");
            var compObject = COMWrapper.Wrap<CLSCM_CONFCOMM>(comObject);

            // On this failure the method throws before stopping the stopwatch, so no creation time
            // is logged.
            if (compObject == null)
            {
                throw new ArgumentException("Expected NOT NULL CLSCM_CONFCOMM");
            }
            
            sw.Stop();

            if (Logger.IsInfoEnabled())
            {
               Logger.Info("COMObject '{0}' created in '{1}'", key, sw.Elapsed);
            }

            return compObject;
        }
        
        public static void ReleaseConfCommObject(string key)
        {
            if (String.IsNullOrEmpty(key))
            {
                throw new System.ArgumentNullException("key");
            }

            var comWrapper = SolraDex.AlyCE.Interop.ComUtility.TakeComWrapper(SolraDex.AlyCE.Services.FrameworkServices.Session);
            
	        var sw = Stopwatch.StartNew();
	        // Both members are set to Nothing before the object itself is released.
	        comWrapper.SetNothingInComObject(key, "ActiveInterface");
            comWrapper.SetNothingInComObject(key, "ConnectionADO");
            sw.Stop();

            if (Logger.IsInfoEnabled())
            {
                Logger.Info("NothingInCOMObject '{0}' completed in '{1}'", key, sw.Elapsed);
            }


            // Resumes without reset, so the release time logged below also includes the
            // Nothing-clearing time.
            sw.Start();
            comWrapper.ReleaseComObject(key);
            sw.Stop();

            if (Logger.IsInfoEnabled())
            {
                Logger.Info("COMObject '{0}' released  in '{1}'", key, sw.Elapsed);
            }
        }

		#endregion
	}
}
