/*
 * Carries a command for a hosted service together with string headers, such as source and target
 * keyed by MessageHeaders, and parameters keyed by EParameters, and serializes itself to JSON.
 */
using System;
using System.Collections.Generic;

namespace EsbServiceCore.Message
{
    [Serializable]
    public class CHostServiceRequest
    {
        private ECommand _command;
        private Dictionary<String, String> _headers;
        private Dictionary<EParameters, String> _param;

        public ECommand Command {
            get { return _command; }
            set { _command = value; }
        }
        public Dictionary<String, String> Headers {
            get { return _headers; }
            set { _headers = value; }
        }
        public Dictionary<EParameters, String> Parameters
        {
            get { return _param; }
            set { _param = value; }
        }

        /// <summary>
        /// Command is not set and keeps the enum's default value; both dictionaries start empty and
        /// non-null.
        /// </summary>
        public CHostServiceRequest() {
            Headers = new Dictionary<string, string>();
            Parameters = new Dictionary<EParameters, string>();
        }

        /// <summary>
        /// Overwrites the static fastJSON parameters in the same way as the sibling message
        /// classes.
        /// </summary>
        public string ToJSon()
        {
            fastJSON.JSON.Parameters.ShowReadOnlyProperties = true;
            fastJSON.JSON.Parameters.UseExtensions = false;
            fastJSON.JSON.Parameters.UseValuesOfEnums = true;
            fastJSON.JSON.Parameters.NamingConvention = fastJSON.NamingConvention.LowerCaseUnderscore;

            return fastJSON.JSON.ToJSON(this);
        }
    }
}
