/*
 * Describes the outcome of one HTTP call for the retry logic in HttpHelper. Result wraps the data
 * or error, CanRetry records whether the failure kind permits another attempt, and Retry is the
 * caller's request for one. HttpFormPostErrorArgs fixes the payload type to string for form posts.
 */
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.Helpers
{
    /// <summary>
    /// Etat d'une requete HTTP : resultat et possibilite de relancer la requete
    /// </summary>
    public class HttpErrorArgs<T> : PRISATROEventArgs
    {
        private bool retry;
        private bool canRetry;
        private string url;
        private DataResultService<T> result;

        /// <summary>
        /// Assigning a different instance first frees the previous result through
        /// ClassUtils.FreeAndNull, so the args object owns its current result. Reassigning the same
        /// instance keeps it.
        /// </summary>
        internal DataResultService<T> InternalResult
        {
            get
            {
                return result;
            }
            set
            {
                if (!object.ReferenceEquals(result, value))
                    ClassUtils.FreeAndNull<DataResultService<T>>(ref result);

                result = value;
            }
        }

        public IDataResult<T> Result
        {
            get
            {
                return result;
            }
        }

        public string Url
        {
            get
            {
                return url;
            }
        }

        public bool Retry
        {
            get
            {
                return retry;
            }
            set
            {
                retry = value;

                // Asking for a retry when the failure kind forbids one throws an
                // OxTechnicalException.
                if (retry && !canRetry)
                    throw new OxTechnicalException();
            }
        }

        public bool CanRetry
        {
            get
            {
                return canRetry;
            }
            internal set
            {
                canRetry = value;
            }
        }

        internal HttpErrorArgs(string url)
        {
            // Retrying is allowed until an error handler in HttpHelper decides otherwise.
            canRetry = true;
            this.url = url;
            result = new DataResultService<T>();
        }
    }

    public sealed class HttpFormPostErrorArgs : HttpErrorArgs<string>
    {
        internal HttpFormPostErrorArgs(string url)
            : base(url)
        {
        }
    }
}
