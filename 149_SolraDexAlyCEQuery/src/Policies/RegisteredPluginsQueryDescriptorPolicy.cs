/*
 * Runs registered query extenders before and after a query executes. ApplyBefore and ApplyAfter
 * both hand an extender interface, a group code and an action to InternalApply. InternalApply
 * looks up the extension descriptors whose ids are listed in the query's Extenders and whose group
 * matches, builds each extender by reflection, and invokes the action on it. An extender that
 * cannot be created is logged and skipped. An exception thrown by a running extender is logged and
 * rethrown, so no later extenders run.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Reflection;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.Extension.MetaData;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Query.Extension;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Query.Policies
	{
	internal class RegisteredPluginsQueryDescriptorPolicy : IQueryDescriptorPolicy
		{
		/// <summary>
		/// Static, so every instance of the policy writes to the same framework logger.
		/// </summary>
		protected static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;

		/// <summary>
		/// Group codes are compared with String.Equals, so the match is exact and case-sensitive.
		/// </summary>
		private static IEnumerable<ExtensionDescriptor> GetExtensionDescriptors(QueryDescriptor query, string targetGroup)
			{
			if (query == null)
				{
				throw new ArgumentNullException("query");
				}

			if (string.IsNullOrEmpty(targetGroup))
				{
				throw new ArgumentNullException("targetGroup");
				}

			// A null Extenders list is treated as empty, so no descriptors match and no extender
			// runs.
			var guids = query.Extenders ?? new Guid[] { };
			var pluginsProvider = new ExtensionDescriptorProvider();
			return
				from ed in pluginsProvider.FindRegisteredExtensionsById(guids)
				where String.Equals(targetGroup, ed.ExtensibleKnownInterface.TargetGroupCode)
				select ed;
			}

		/// <summary>
		/// Returns null instead of throwing: the checks inside the try throw, the catch below logs
		/// them, and the method then returns null.
		/// </summary>
		private static TInterface CreateExtender<TInterface>(IActivationInfo activationInfo) where TInterface : class, IQueryDescriptorExtender
			{
			if (activationInfo == null)
				{
				throw new ArgumentNullException("activationInfo");
				}

			string assemblyName = activationInfo.AssemblyName;
			string fullClassName = activationInfo.FullClassName;

			try
				{
				// Resolving the assembly first means a missing assembly gets its own message,
				// separate from a missing or mismatched class.
				Assembly assembly = FactoryBase.ResolveAssembly(assemblyName, false);

				if (assembly == null)
					{
					string message = String.Format("Assembly '{0}' not found: IQueryDescriptorExtender '{1}' cannot be created", assemblyName, fullClassName);
					throw new InvalidOperationException(message);
					}

				if (Logger.IsTraceEnabled())
					{
					Logger.Trace("Assembly '{0}' resolved", assemblyName);
					}

				// The `as` cast yields null when the created object does not implement TInterface,
				// and that case is reported below.
				var extender = FactoryBase.CreateInstance(assemblyName, fullClassName) as TInterface;

				if (extender == null)
					{
					string message = String.Format("IQueryDescriptorExtender '{0}' not found for assembly '{1}' and fullClassName '{2}'", typeof(TInterface), assemblyName, fullClassName);
					throw new InvalidOperationException(message);
					}

				if (Logger.IsDebugEnabled())
					{
					Logger.Debug("IQueryDescriptorExtender '{0}', {1}' created", assemblyName, fullClassName);
					}

				return extender;
				}
			catch (Exception ex)
				{
				if (Logger.IsErrorEnabled())
					{
					Logger.Error("'IQueryDescriptorExtender' failure: assemblyName='{0}', fullClassName={1}'", assemblyName, fullClassName);
					Logger.Error(ex);
					}

				// InternalApply treats a null return as a skipped extender, not as a failure.
				return null;
				}
			}

		#region Implementation of IQueryDescriptorPolicy

		/// <summary>
		/// Applies registered plugins
		/// </summary>
		public void ApplyBefore(QueryDescriptor query)
			{
			if (query == null)
				{
				throw new ArgumentNullException("query");
				}

			if (Logger.IsTraceEnabled())
				{
				Logger.Trace("'ApplyAfter' started");
				}

			var stopWatch = Stopwatch.StartNew();

			// The lambda captures query, so each pre-execute extender receives the same descriptor
			// instance.
			InternalApply<IQueryDescriptorPreExecuteExtender>(query, WellKnownExtensionGroups.PreExecute, extender => extender.Apply(query));

			stopWatch.Stop();

			if (Logger.IsTraceEnabled())
				{
				Logger.Trace("'ApplyAfter' terminated => Elapsed '{0}'", stopWatch.Elapsed);
				}
			}

		/// <summary>
		/// Applies registered plugins
		/// </summary>
		public void ApplyAfter(QueryDescriptor query, QueryResult result)
			{
			if (query == null)
				{
				throw new ArgumentNullException("query");
				}

			if (result == null)
				{
				throw new ArgumentNullException("result");
				}

			if (Logger.IsDebugEnabled())
				{
				Logger.Debug("'ApplyAfter' started");
				}

			var stopWatch = Stopwatch.StartNew();

			// Both query and result are captured, so each post-execute extender sees the result
			// produced by the execution.
			InternalApply<IQueryDescriptorPostExecuteExtender>(query, WellKnownExtensionGroups.PostExecute, extender => extender.Apply(query, result));

			stopWatch.Stop();

			if (Logger.IsInfoEnabled())
				{
				Logger.Info("'ApplyAfter' terminated => Elapsed '{0}'", stopWatch.Elapsed);
				}
			}

		/// <summary>
		/// Validates its arguments, then runs the action on each matching extender in the order the
		/// descriptors are enumerated, timing each one separately.
		/// </summary>
		private static void InternalApply<TInterface>(QueryDescriptor query, string targetGroup, Action<TInterface> action) where TInterface : class, IQueryDescriptorExtender
			{
			if (query == null)
				{
				throw new ArgumentNullException("query");
				}

			if (string.IsNullOrEmpty(targetGroup))
				{
				throw new ArgumentNullException("targetGroup");
				}

			if (action == null)
				{
				throw new ArgumentNullException("action");
				}

			string name = typeof(TInterface).Name;

			// The interface name must contain the group code as an ordinal, case-sensitive
			// substring. This rejects a call that pairs an interface with a group it does not
			// name.
			if (name.IndexOf(targetGroup, StringComparison.Ordinal) == -1)
				{
				string message = String.Format("Invalid interface '{0}' for targetGroup '{1}'", name, targetGroup);
				throw new ArgumentException(message);
				}

			foreach (var pluginDescriptor in GetExtensionDescriptors(query, targetGroup))
				{
				var activationInfo = pluginDescriptor.ActivationInfo;

				if (Logger.IsTraceEnabled())
					{
					Logger.Trace("Executing QueryDescriptorPlugin '{0}'", activationInfo);
					}

				var stopWatch = Stopwatch.StartNew();

				// A new extender instance is created for each descriptor on every call. No
				// instances are cached.
				var plugin = CreateExtender<TInterface>(activationInfo);

				if (plugin != null)
					{
					try
						{
						action(plugin);
						}
					catch (Exception ex)
						{
						if (Logger.IsErrorEnabled())
							{
							Logger.Error("QueryDescriptorPlugin '{0}' FAILED", activationInfo);
							Logger.Error(ex);
							}

						// A bare throw keeps the original stack trace and ends the loop, so the
						// remaining extenders do not run.
						throw;
						}
					}
				else
					{
					// Only a warning is logged here, and the loop continues with the next
					// descriptor.
					if (Logger.IsWarnEnabled())
						{
						Logger.Warn("QueryDescriptorPlugin '{0}' NULL", activationInfo);
						}
					}

				stopWatch.Stop();

				if (Logger.IsTraceEnabled())
					{
					Logger.Trace("QueryDescriptorPlugin '{0}' executed in '{1}'", activationInfo, stopWatch.Elapsed);
					}
				}
			}

		public bool IsNodeUsed(QueryDescriptor query, QueryDescriptorNode node)
			{
			if (query == null)
				{
				throw new ArgumentNullException("query");
				}

			if (node == null)
				{
				throw new ArgumentNullException("node");
				}

			// For any non-null query and node, this policy reports the node as unused.
			return false; // we have nothing to say...
			}

		#endregion

		}
	}
