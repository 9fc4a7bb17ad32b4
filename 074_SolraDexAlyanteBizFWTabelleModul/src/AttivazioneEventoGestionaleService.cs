/*
 * Evaluates a boolean condition string through a COM expression object that is created inside the
 * framework session. Initialize must run first: it makes a unique key, asks the session to create
 * the object under that key and wraps it. EvaluateCondition passes the variables and the
 * expression to that object and turns its value into a bool plus an error message. Dispose
 * releases the wrapper, then the session-side object under the same key.
 */
using System;
using System.Collections.Generic;
using SolraDex.Alyante.FW_TabelleModulo;
using SolraDex.Alyante.Biz.FW_TabelleModulo.COMInterfaces.FWBOEspressione;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Interop;
using SolraDex.AlyCE.Services;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo
{
    public class AttivazioneEventoGestionaleService : IAttivazioneEventoGestionaleService, IServiceActivation, IDisposable
    {
        private const string ProgId = "FWBO_ESPRESSIONE.CEspressione";

        /// <summary>
        /// Unique per instance, so Dispose can ask the session to release exactly the object this
        /// instance created.
        /// </summary>
        private string _dictionaryKey;
        private CEspressione _cExpr;

        public void Initialize()
        {
            _dictionaryKey = Guid.NewGuid().ToString();
            IComWrapper session = ComUtility.TakeComWrapper(FrameworkServices.Session);
            object objExpr = session.CreateComObject(ProgId, _dictionaryKey, "", "");
            _cExpr = COMWrapper.Wrap<CEspressione>(objExpr);
        }

        public bool EvaluateCondition(string condition, IDictionary<string, object> args, out string error)
        {
            if (_cExpr == null)
                throw new InvalidOperationException("CEspressione null: Initialize should be called first");
            if (string.IsNullOrEmpty(condition))
                throw new ArgumentNullException("condition");

            error = null;
            // A null args map is allowed and simply adds no variables.
            if (args != null)
                foreach (KeyValuePair<string, object> kv in args)
                {
                    _cExpr.AddVariabile(kv.Key, kv.Value);
                }
            _cExpr.DefaultValue = false;
            _cExpr.Expression = condition;
            // Only expNoError leads to evaluation; any other code returns false and puts the
            // object's description and code in error.
            switch (_cExpr.ErrorCode)
            {
                case expErrorCode.expNoError:
                    object result = _cExpr.Value();
                    string strResult = Convert.ToString(result);
                    bool boolResult;
                    // A value that is not a boolean literal leaves boolResult false, so the method
                    // returns false and sets error; e.g. a result of 1 becomes "1" and fails to
                    // parse.
                    if (!bool.TryParse(strResult, out boolResult))
                        error = string.Format("Failed to parse Value '{0}' result from expression '{1}'", result, condition);
                    return boolResult;
                default:
                    error = string.Format("{0} in advanced evaluation condition. Error Code: {1}", _cExpr.ErrorDescription, _cExpr.ErrorCode);
                    return false;
            }
        }

        #region IDisposable Members

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool disposing)
        {
            if (!disposing)
                return;
            // A null wrapper means Initialize never ran or disposal already happened, so repeated
            // Dispose calls do nothing.
            if (_cExpr == null)
                return;
            _cExpr.Dispose();
            _cExpr = null;
            IComWrapper session = ComUtility.TakeComWrapper(FrameworkServices.Session);
            // Uses the key from Initialize to release the session-side object once the wrapper is
            // gone.
            session.ReleaseComObject(_dictionaryKey);
        }

        #endregion
    }
}
