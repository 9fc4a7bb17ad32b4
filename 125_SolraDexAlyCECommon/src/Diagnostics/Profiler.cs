/*
 * Holds activity monitors keyed by name, gated by TimingEnabled. While TimingEnabled is false,
 * adding is ignored and lookups return null. Listing, clearing and removing work either way.
 */
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Common.Authentication;

namespace SolraDex.AlyCE.Common.Diagnostics
{
	public class Profiler
	{
		private readonly Dictionary<string, ActivityMonitor> _activities;

		public Profiler()
		{
			_activities = new Dictionary<string, ActivityMonitor>();
			this.TimingEnabled = false;
		}

		public bool TimingEnabled { get; set; }

		public void AddActivity(ActivityMonitor activityMonitor)
		{
			if (!this.TimingEnabled)
				return;

			// A monitor whose name is already present replaces the earlier one.
			if (_activities.ContainsKey(activityMonitor.Name))
				_activities[activityMonitor.Name] = activityMonitor;
			else
				_activities.Add(activityMonitor.Name, activityMonitor);
		}

		public IList<ActivityMonitor> GetChildActivities()
		{
			return _activities.Values.ToList();
		}

		public ActivityMonitor GetActivity(string name)
		{
			if (!this.TimingEnabled)
				return null;

			ActivityMonitor value;
			// An unknown name leaves value null, so it returns null rather than throwing.
			_activities.TryGetValue(name, out value);
			return value;
		}

		public void ClearActivities()
		{
			_activities.Clear();
		}

		public void RemoveActivity(string name)
		{
			if (_activities.ContainsKey(name))
			{
				_activities.Remove(name);
			}
		}
	}
}
