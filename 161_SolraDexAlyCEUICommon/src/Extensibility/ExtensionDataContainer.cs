/*
 * Stores arbitrary values under string keys and reports changes and validation to bindings. Each
 * indexer write updates the dictionary and then raises PropertyChanged named "State", not the
 * key's name. Validation queries go to the error source given at construction, with brackets
 * stripped from the path.
 */
using SolraDex.AlyCE.DomainModel;
using System.Collections.Generic;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel.Sf;
using SolraDex.AlyCE.DomainModel.Wf;
using System.ComponentModel;
using System;

namespace SolraDex.AlyCE.UI.Common.Extensibility
{
    public class ExtensionDataContainer : IExtension, INotifyPropertyChanged, IDataErrorInfo
    {
        private readonly IDataErrorInfo _errorInfo;
        private readonly IDictionary<string, object> _dict;

        /// <summary>
        /// The error source is required because every validation query is forwarded to it.
        /// </summary>
        public ExtensionDataContainer(IDataErrorInfo errorInfo)
        {
            if (errorInfo == null)
            {
                throw new ArgumentNullException("errorInfo");
            }
            _errorInfo = errorInfo;
            _dict = new Dictionary<string, object>();
        }

        public object this[string key]
        {
            get
            {
                // A missing key yields null, so an absent key and a stored null read the same.
                if (_dict.ContainsKey(key))
                {
                    return _dict[key];
                }
                return null;
            }
            set
            {
                if (_dict.ContainsKey(key))
                {
                    _dict[key] = value;
                }
                else
                {
                    _dict.Add(key, value);
                }
                // Raised after every write, even when the new value equals the old one.
                this.NotifyPropertyChanged();
            }
        }

        /// <summary>
        /// Any read of this property throws NotImplementedException.
        /// </summary>
        public IDictionary<string, BaseEntity> Externals { get { throw new NotImplementedException("externals not supported"); } }

        public event PropertyChangedEventHandler PropertyChanged;

        private void NotifyPropertyChanged()
        {
            var pc = this.PropertyChanged;
            if (pc != null)
            {
                var arg = new PropertyChangedEventArgs("State");
                pc.Invoke(this, arg);
            }
        }

        string IDataErrorInfo.this[string validationPath]
        {
            get
            {
                // Strips all leading and trailing brackets, so "[Amount]" becomes "Amount".
                var propName = validationPath.TrimStart('[').TrimEnd(']');

                return this._errorInfo[propName];
            }
        }
        public string Error { get { return this._errorInfo.Error; } }
    }
}
