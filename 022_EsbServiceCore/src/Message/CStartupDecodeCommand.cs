/*
 * Holds a decoded startup command, made up of correlation and caller ids, a command code, two
 * flags and string parameters, and serializes it to JSON.
 */
using System;
using System.Collections.Generic;

namespace EsbServiceCore.Message
{
    [Serializable]
    public class CStartupDecodeCommand
    {
        private string _correlationId;
        private string _callerId;
        private string _cmdCode;
        private bool _isVoceTs;
        private bool _isModal;
        /// <summary>
        /// This field has no access modifier, so it is private like the others.
        /// </summary>
        Dictionary<String, String> _param;

        public string CorrelationId
        {
            get { return _correlationId; }
            set { _correlationId = value; }
        }
        public string CallerId
        {
            get { return _callerId; }
            set { _callerId = value; }
        }
        public string CmdCode
        {
            get { return _cmdCode; }
            set { _cmdCode = value; }
        }
        public bool IsVoceTs
        {
            get { return _isVoceTs; }
            set { _isVoceTs = value; }
        }
        public bool IsModal
        {
            get { return _isModal; }
            set { _isModal = value; }
        }
        public Dictionary<String, String> Param
        {
            get { return _param; }
            set { _param = value; }
        }

        /// <summary>
        /// All strings start empty, both flags start false and Param is an empty non-null map, so a
        /// fresh instance has no null members.
        /// </summary>
        public CStartupDecodeCommand()
        {
            CorrelationId = "";
            CallerId = "";
            CmdCode = "";
            IsVoceTs = false;
            IsModal = false;
            Param = new Dictionary<string, string>();
        }

        /// <summary>
        /// Sets the shared static fastJSON parameters before serializing. Under the
        /// lower-case-underscore convention, CorrelationId is written as correlation_id and IsModal
        /// as is_modal.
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
