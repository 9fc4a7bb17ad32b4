/*
 * Describes one hosted service: its identity, filter rule, headers, and its queue, instance and
 * controller settings, and serializes itself to JSON through fastJSON. The constructor gives every
 * field except workingPipe a usable default, so a fresh instance has a new Id, empty strings and
 * an empty header map.
 */
using System;
using System.Collections.Generic;

namespace EsbServiceCore.Message
{
    [Serializable]
    public class CHostServiceIdentity
    {
        /// <summary>
        /// Each constructed instance gets a fresh Guid here, so the value differs from Guid.Empty
        /// unless a caller overwrites it.
        /// </summary>
        private Guid _id;
        private string _name;
        private string _desc;
        private string _filRule;
        private Dictionary<string, string> _headers;
        private ServiceEnumType _type;
        private ServiceEnumQueue _queue;
        private ServiceEnumInstanceMode _mode;
        private ServiceEnumControllerType _controller;
        private String _pipeName;

        public Guid Id
        {
            get { return _id; }
            set { _id = value; }
        }
        public string Name
        {
            get { return _name; }
            set { _name = value; }
        }
        public string Desc
        {
            get { return _desc; }
            set { _desc = value; }
        }
        public string FilterRule
        {
            get { return _filRule; }
            set { _filRule = value; }
        }
        public Dictionary<string, string> Headers
        {
            get { return _headers; }
            set { _headers = value; }
        }
        public ServiceEnumType Type
        {
            get { return _type; }
            set { _type = value; }
        }
        public ServiceEnumQueue Queue
        {
            get { return _queue; }
            set { _queue = value; }
        }
        public ServiceEnumInstanceMode Mode
        {
            get { return _mode; }
            set { _mode = value; }
        }
        public ServiceEnumControllerType Controller
        {
            get { return _controller; }
            set { _controller = value; }
        }

        /// <summary>
        /// The constructor does not set this, so it stays null until assigned.
        /// </summary>
        public string workingPipe
        {
            get { return _pipeName; }
            set { _pipeName = value; }
        }

        public CHostServiceIdentity()
        {
            Id = Guid.NewGuid();
            Name = "";
            Desc = "";
            FilterRule = "";
            Headers = new Dictionary<string, string>();
            Type = ServiceEnumType.Service;
            Queue = ServiceEnumQueue.NotDefined;
            Mode = ServiceEnumInstanceMode.PipeSingleInstance;
            Controller = ServiceEnumControllerType.NotDefined;
        }


        /// <summary>
        /// Sets fastJSON's global parameters before each call: read-only properties are included,
        /// no type metadata is written, enums are written as numbers, and names become lower case
        /// with underscores, for example FilterRule as filter_rule. These settings are static, so
        /// they also hold for later fastJSON calls elsewhere in the process.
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
