/*
 * Keeps one shared registry of plug-in services by name and fans out settings deletion and
 * scheduler control to all of them. The single instance is created lazily under a lock. Its
 * private constructor subscribes once to BeforeIdentityChanged, so the registry is emptied before
 * an identity change, after which services have to be added again to be reached.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using Ox.Sys.OxSecurity.OxPrincipal;
using Ox.Sys.OxSecurity;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
	public class PluginServicesHost : MarshalByRefObject
	{
		private static PluginServicesHost instance;
		private static readonly object mylock = new object();

		private Dictionary<string, IPluginService> listOfPluginServices = new Dictionary<string, IPluginService>();

		public static PluginServicesHost Instance
		{
			get
			{
				 lock (mylock)
				 {
					 if (instance == null)
						 instance = new PluginServicesHost();

					 return instance;
				 }
			}
		}

		/// <summary>
		/// Exposes the live dictionary, so edits made by callers change the registry directly.
		/// </summary>
		public Dictionary<string, IPluginService> ListOfPluginServices
		{
			get { return listOfPluginServices; }
		}

		private PluginServicesHost()
		{
			OxSecurityPrincipal.BeforeIdentityChanged += new OxIdentityChangedHandler( OxSecurityPrincipal_BeforeIdentityChanged );
		}

		void OxSecurityPrincipal_BeforeIdentityChanged(object sender, IOxIdentityChangedArgs args)
		{
			this.listOfPluginServices.Clear();
		}


		/// <summary>
		/// Replaces any service already stored under name; a null name throws from the dictionary.
		/// </summary>
		public void Add(string name, IPluginService serviceCrud)
		{
			if ( this.listOfPluginServices.ContainsKey( name ) )
				this.listOfPluginServices.Remove( name );

			this.listOfPluginServices.Add( name , serviceCrud );
		}

		/// <summary>
		/// Supprime tous les settings pour le profile passé en parametre
		/// </summary>
		public int DeleteAllSettings( IWSIdentity identity )
		{
			// Returns the number of services visited, not the number of settings deleted.
			int count = 0;
			foreach( IPluginService service in this.listOfPluginServices.Values )
			{
				service.DeleteExportSettings( identity );
				count ++;
			}
			return count;
		}

		#region Schedule

		public int GetCoutAllTask()
		{
            int iCount = 0;
            foreach (IPluginService pluginService in this.listOfPluginServices.Values)
			{
                iCount += pluginService.GetTasksCount();
			}
			return iCount;
		}

		public void DisableAllInactiveSchedulers()
		{
			// Calls WaitAndStopScheduler once per service and ignores its result.
			foreach( IPluginService service in this.listOfPluginServices.Values )
			{
				service.WaitAndStopScheduler();
			}
		}

		/// <summary>
		/// Attendre forcefully et arrete le scheduler associé a des threads en cours d'execution
		/// </summary>
		public void WaitAndStopAllSchedulers()
		{
			// Repeats full passes until a single pass finds every WaitAndStopScheduler returning
			// true, sleeping 3000 ms between passes. There is no pass limit, so one service that
			// keeps returning false blocks the caller.
			bool allStopped = true;
			while ( allStopped )
			{
				allStopped = false;
				foreach( IPluginService service in this.listOfPluginServices.Values )
				{
					if ( !service.WaitAndStopScheduler() )
					{
						allStopped = true;
					}
				}
				if ( allStopped )
				{
					Thread.Sleep( 3000 );
				}
			}
		}

		/// <summary>
		/// Arrete immpediatement tous les schedulers associés a des threads en cours d'execution
		/// </summary>
		public void ForceStopAllSchedulers()
		{
			foreach( IPluginService service in this.listOfPluginServices.Values )
			{
				service.StopImmediateScheduler();
			}
		}

		public void EnableSchedulers()
		{
			foreach( IPluginService service in this.listOfPluginServices.Values )
			{
				service.EnableScheduler();
			}
		}

		#endregion

	}
}
