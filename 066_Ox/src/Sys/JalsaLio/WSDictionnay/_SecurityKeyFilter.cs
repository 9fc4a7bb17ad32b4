/*
 * Reduces a security key to the "[group:number]" segments whose group is one of the OxGroup ids
 * registered in a dictionary. Reset rebuilds the regex from the dictionary's registered group ids,
 * and Filter concatenates every match. The choice between the working handlers and the
 * pass-through ones is made once, in the constructor.
 */
namespace Ox.Sys.JalsaLio.WSDictionnay
{
    using System.Linq;
    using System.Text;
    using System.Text.RegularExpressions;
    using Ox.Framework.Sys.Utils;
    using Ox.Sys.JalsaLio.Contracts;
    using Ox.Sys.JalsaLio.Contracts.Apply;

    sealed class _SecurityKeyFilter : IOxSecurityKeyFilter
    {
        /// <summary>
        /// Slot {0} is filled with the group ids joined by "|", forming an alternation; with ids 3
        /// and 7, "[3:42]" and "[ 7 : 5 ]" match while "[9:1]" does not.
        /// </summary>
        const string pattern = @"(\[)([ ]*)({0})([ ]*)(:)([ ]*)([0-9]*([ ]*))(\])";

        private Regex filterRegEx;

        private IMelneLinDictonary wsDictionnary;

        #region IOxSecurityKeyFilter Members

        private static string EmptyFilter(string securityKey,object callContext)
        {
            return securityKey;
        }

        private static void EmptyReset(IMelneLinDictonary newDictionary)
        {
        }

        /// <summary>
        /// The regex reference is copied under the lock so that a concurrent Reset cannot swap it
        /// mid-read. Everything outside a match is dropped: with groups 3 and 7,
        /// "x[3:42]y[9:1][7:5]" becomes "[3:42][7:5]".
        /// </summary>
        private string InnerFilter(string securityKey, object callContext)
        {
            StringBuilder builder = new StringBuilder();
            Regex regex;
            lock (_SyncRoot)
            {
                regex = filterRegEx;
            }
            foreach (Match m in regex.Matches(securityKey))
            {
                builder.Append(m.Value);
            }
            return builder.ToString();
        }

        /// <summary>
        /// The id list is joined with "|" separators and passed through STRUtils.TrimSpe with "|"
        /// before being placed into the pattern. For example, ids 3 and 7 give "3|7|" before
        /// trimming.
        /// </summary>
        private void InnerReset(IMelneLinDictonary newDictionary)
        {
            lock (_SyncRoot)
            {
                ClassUtils.FreeAndNull(ref filterRegEx);
                int[] aux = newDictionary.RegisteredOxGroupID;
                StringBuilder builder = new StringBuilder();
                foreach (var id in aux)
                {
                    builder.Append(id.ToString());
                    builder.Append("|");
                }
                
                string  builderToString = STRUtils.TrimSpe(builder.ToString(),"|");

                filterRegEx = new Regex(STRUtils.Format(pattern,builderToString), RegexOptions.IgnoreCase | RegexOptions.Multiline | RegexOptions.Compiled | RegexOptions.CultureInvariant);
            }

            wsDictionnary = newDictionary;
        }

        #endregion

        /// <summary>
        /// With a null dictionary, Filter returns the key unchanged and Reset does nothing. Because
        /// the handlers are never reassigned, later Reset calls with a real dictionary still do
        /// nothing.
        /// </summary>
        public _SecurityKeyFilter(IMelneLinDictonary newDictionary)
        {
            if (newDictionary == null)
            {
                _ResetHandler = EmptyReset;
                _FilterHandler = EmptyFilter;
            }
            else
            {
                _ResetHandler = InnerReset;
                _FilterHandler = InnerFilter;
            }

            this.Reset(newDictionary);
        }

        #region IOxSecurityKeyFilter Members

        public string Filter(string securityKey, object callContext)
        {
            return _FilterHandler(securityKey, callContext);
        }

        #endregion

        #region IOxSecurityKeyFilter Members

        public void Reset(IMelneLinDictonary newDictionary)
        {
            _ResetHandler(newDictionary);
        }

        #endregion

        private delegate string FilterHandler(string securityKey, object callContext);
        private delegate void ResetHandler(IMelneLinDictonary newDictionary);

        private object _SyncRoot = new object();

        #region ISynchronize Members

        public object SyncRoot
        {
            get { return _SyncRoot; }
        }

        public bool IsSynchronized
        {
            // Always true, since both the regex swap and the regex read go through _SyncRoot.
            get { return true; }
        }

        #endregion
#pragma warning disable 169
        private ResetHandler _ResetHandler;
        private FilterHandler _FilterHandler;
#pragma warning restore 169
    }
}
