using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace SolraDex.AlyCE.Common.Configuration
{
    /// <summary>
    /// The application configurations of a session, by ConfigInfoId, in the order they were added.
    /// A configuration is initialised as it is added.
    /// </summary>
    public class AppConfigInfoSet : IAppConfigInfoSet, IAppConfigInfoSetEditor
    {
        private readonly List<IAppConfigInfo> _configurations = new List<IAppConfigInfo>();
        private readonly object _sync = new object();

        public IAppConfigInfo GetConfiguration(string configInfoId)
        {
            lock (_sync)
            {
                return _configurations.FirstOrDefault(c => string.Equals(c.ConfigInfoId, configInfoId));
            }
        }

        /// <summary>
        /// Runs Init first, so a configuration whose Init fails is not added. An id that is
        /// already present throws.
        /// </summary>
        public void AddConfiguration(IAppConfigInfo configInfo)
        {
            if (configInfo == null) throw new ArgumentNullException("configInfo");
            if (GetConfiguration(configInfo.ConfigInfoId) != null)
                throw new InvalidOperationException(string.Format("AppConfigInfo '{0}' already added", configInfo.ConfigInfoId));

            configInfo.Init();

            lock (_sync)
            {
                _configurations.Add(configInfo);
            }
        }

        public bool RemoveConfiguration(string configInfoId)
        {
            lock (_sync)
            {
                return _configurations.RemoveAll(c => string.Equals(c.ConfigInfoId, configInfoId)) > 0;
            }
        }

        public IEnumerator<IAppConfigInfo> GetEnumerator()
        {
            lock (_sync)
            {
                return _configurations.ToList().GetEnumerator();
            }
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        /// <summary>
        /// Disposes every configuration, last added first, and empties the set.
        /// </summary>
        public void Dispose()
        {
            List<IAppConfigInfo> configurations;
            lock (_sync)
            {
                configurations = _configurations.ToList();
                _configurations.Clear();
            }

            for (var i = configurations.Count - 1; i >= 0; i--)
            {
                configurations[i].Dispose();
            }
        }
    }
}
