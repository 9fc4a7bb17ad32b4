/*
 * Serves metadata descriptors (business, entity, range-value, controller and DTO descriptors) and
 * forwards many other metadata reads and writes to a data-access object created lazily through
 * FactoryBase. Descriptor lookups ask the in-memory repository first; a DAL hit is stored there,
 * and controller and DTO descriptors are linked to their entity descriptors before being stored.
 * Most other members check their arguments, trace, and forward to the DAL without caching. The
 * validation members run DataAnnotations validation over descriptor graphs and push each failure
 * into the current server session's message bag. The static Instance and the DAL creation share
 * one lock object, SyncRoot.
 */
#region Using Directives
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Linq;

using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Attributes;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Cache;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.MetaData.Dal.MetaData;
using SolraDex.AlyCE.MetaData.Descriptors.Services;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.MetaData.Messages;
using SolraDex.AlyCE.MetaData.Validations;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Shared.Diagnostics;

#endregion

namespace SolraDex.AlyCE.MetaData.Descriptors
{
	/// <summary>
	/// fornisce il descrittore di classe completo 
	/// (ad un secondo livello di profondità) dei fogli di lavoro (Worksheets) della sessione corrente
	/// e aggiunge la gestione delle cache
	/// Campi
	/// Relazioni in entrata (esterne) e in uscita (interne) (la descrizione include i descrittori delle colonne)
	/// In aggiunta vengono mantenuti i nomi dei descrittori di classe completo 
	/// delle entità associate ai worksheet della sessione corrente per un livello di profondità superiore
	/// </summary>
	public sealed class DescriptorProvider : IFullDescriptorProvider, IDescriptorProvider, IServiceDescriptorProvider
	{
		#region Fields

		/// <summary>
		/// Shared provider returned by Instance; volatile so the lock-free read in the getter sees
		/// a fully assigned reference.
		/// </summary>
		private static volatile IFullDescriptorProvider _instance;
		/// <summary>
		/// Created on the first call to GetDalInstance and reused afterwards; every DAL-backed
		/// member goes through that method rather than reading this field.
		/// </summary>
		private volatile IDescriptorsDal _dal;

		/// <summary>
		/// Per-instance cache of descriptors and range collections; it is filled by the
		/// Find/Read/Get lookups below and emptied by CacheInvalidate.
		/// </summary>
		private readonly DescriptorMemoryRepository MemoryRepo = new DescriptorMemoryRepository();
		#endregion

		#region Constructors
		/// <summary>
		/// The constructor is public, so Instance is not the only way to get a provider; a
		/// separately built provider has its own MemoryRepo and its own DAL, and invalidating one
		/// cache leaves the other untouched.
		/// </summary>
		public DescriptorProvider()
		{
		}
		#endregion

		#region Properties
		/// <summary>
		/// Viene ritornata l'istanza del Provider
		/// </summary>
		public static IFullDescriptorProvider Instance
		{
			// Double-checked creation: the first test avoids the lock once the instance exists,
			// the second inside the lock keeps two racing threads from both creating a provider.
			get
			{
				// Usual double-check lock pattern
				// ReSharper disable RedundantLogicalConditionalExpressionOperand
				if (_instance != null) return _instance;
				lock (SyncRoot)
				{
					if (_instance == null)
						_instance = new DescriptorProvider();
				}
				return _instance;
				// ReSharper restore RedundantLogicalConditionalExpressionOperand
			}
		}
		#endregion

		#region Public Methods
		#region IFullDescriptorProvider Members

		/// <summary>
		/// Lazily builds the DAL with the same double-checked pattern as Instance and the same
		/// SyncRoot lock, so the two creations never run at the same time.
		/// </summary>
		private IDescriptorsDal GetDalInstance()
		{
			// Usual double-check lock pattern
			// ReSharper disable RedundantLogicalConditionalExpressionOperand
			if (_dal != null) return _dal;
			lock (SyncRoot)
			{
				if (_dal != null) return _dal;
				// FactoryBase builds the object from an assembly name and a type name with no
				// constructor arguments; the explicit cast throws InvalidCastException if the
				// result is not an IDescriptorsDal.
				_dal =
					(IDescriptorsDal)
					FactoryBase.CreateInstance("SolraDex.AlyCE.Dal.MetaData",
					                           "SolraDex.AlyCE.MetaData.Descriptors.DescriptorsDal",
					                           new object[0]);
			}
			return _dal;
			// ReSharper restore RedundantLogicalConditionalExpressionOperand
		}

		/// <summary>
		/// Empties the whole repository; the returned flag is whatever the repository reports.
		/// </summary>
		public bool CacheInvalidate()
		{
			return MemoryRepo.RemoveAll();
		}

		/// <summary>
		/// Tries the three kinds in order and stops at the first removal: if a biz descriptor and a
		/// range collection share the name "X", one call removes only the biz entry and a second
		/// call is needed for the range.
		/// </summary>
		public bool CacheInvalidate(string name)
		{
			if (MemoryRepo.TryRemoveBizDescriptor(name)) return true;
			if (MemoryRepo.TryRemoveEntityDescriptor(name)) return true;
			return MemoryRepo.TryRemoveRangeValueCollection(name);
		}

		/// <summary>
		/// Not cached: each call queries the DAL and builds a new list; Cast throws
		/// InvalidCastException if an element does not implement IBizDescriptor.
		/// </summary>
		public IList<IBizDescriptor> GetBizDescriptorLists()
		{
			return GetDalInstance().GetBizDescriptors().Cast<IBizDescriptor>().ToList();
		}

		public IList<IBizDescriptor> GetBizDescriptorLists(string componentName)
		{
			return GetDalInstance().GetBizDescriptors(componentName).Cast<IBizDescriptor>().ToList();
		}

		/// <summary>
		/// Same as RetrieveEntityNames(false), so the DAL is asked not to fill the entities.
		/// </summary>
		public IList<IEntityDescriptor> RetrieveEntityNames()
		{
			return RetrieveEntityNames(false);
		}

		public IList<IEntityDescriptor> RetrieveEntityNames(bool fillEntities)
		{
			return GetDalInstance().RetrieveEntityNames(fillEntities).Cast<IEntityDescriptor>().ToList();
		}

		/// <summary>
		/// Descrittori della classe partendo dal suo nome.
		/// </summary>
		/// <param name="bizName">Classe.</param>
		/// <returns>Descrittori della classe.</returns>
		public IBizDescriptor FindDescriptorsFromBizName(string bizName)
		{
			// An empty string is rejected with ArgumentNullException as well as null.
			if (string.IsNullOrEmpty(bizName)) throw new ArgumentNullException("bizName");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - Find descriptors from biz name {0}", bizName);

			// Cache first; a hit returns without touching the DAL.
			IBizDescriptor down = MemoryRepo.FindDescriptorsFromBizName(bizName);
			if (down != null)
			{
				if (Logger.IsTraceEnabled())
					Logger.Trace("DescriptorProvider - A descriptors with biz name {0} has been found in cache", bizName);
				return down;
			}

			// Only a non-null DAL result is cached, so a name the DAL does not know is queried
			// again on every call.
			down = GetDalInstance().FindDescriptorsFromBizName(bizName);
			if (down != null)
			{
				MemoryRepo.Add(down);

				if (Logger.IsTraceEnabled())
					Logger.Trace("DescriptorProvider - A descriptors with biz name {0} has been found", bizName);
			}

			return down;
		}

		/// <summary>
		/// Same cache-then-DAL flow as FindDescriptorsFromBizName, keyed by the root entity name.
		/// </summary>
		public IEntityDescriptor FindDescriptorsFromRootEntityName(string entityName)
		{
			if (String.IsNullOrEmpty(entityName))
				throw new ArgumentNullException("entityName");
			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - Find descriptors with entity root named {0}", entityName);

			IEntityDescriptor down = MemoryRepo.FindDescriptorsFromRootEntityName(entityName);
			if (down != null)
			{
				if (Logger.IsTraceEnabled())
					Logger.Trace("DescriptorProvider - A descriptors with entity root named {0} has been found in cache", entityName);
				return down;
			}

			down = GetDalInstance().FindDescriptorsFromRootEntityName(entityName);
			if (down != null)
			{
				// The owning biz descriptor is cached rather than the entity itself, so the next
				// cache lookup by root entity name depends on the repository finding the entity
				// through that biz descriptor.
				MemoryRepo.Add(down.BizDescriptor);

				if (Logger.IsTraceEnabled())
					Logger.Trace("DescriptorProvider - A descriptors with entity root named {0} has been found", entityName);
			}

			return down;
		}

		/// <summary>
		/// Descrittori della classe partendo dal suo nome.
		/// </summary>
		/// <param name="entityName">Classe.</param>
		/// <returns>Descrittori della classe.</returns>
		public IEntityDescriptor FindDescriptorsFromEntityName(string entityName)
		{
			// No argument check here; a null or empty name reaches the cache and then
			// GetParentBiz, which throws ArgumentNullException.
			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - Find Descriptors from entity name {0} ", entityName);

			IEntityDescriptor down = MemoryRepo.FindDescriptorsFromEntityName(entityName);
			if (down != null)
			{
				if (Logger.IsTraceEnabled())
					Logger.Trace("DescriptorProvider - A descriptors with entity root named {0} has been found in cache", entityName);
				return down;
			}

			// On a cache miss the entity is reached through its parent biz descriptor, whose name
			// comes from the DAL.
			string parentBiz = GetParentBiz(entityName);
			if (string.IsNullOrEmpty(parentBiz))
			{
				var msg = string.Format("parentBiz not found for entity '{0}'", entityName);
				if (Logger.IsErrorEnabled())
					Logger.Error(msg);
				// A missing parent biz is logged as an error and gives null instead of an
				// exception.
				return null;
			}

			// Loads the parent biz descriptor (from cache or DAL, caching it on a DAL hit) and
			// searches its root entity tree for the child with this name.
			down = FindDescriptorsFromBizName(parentBiz).EntityRoot.FindChildEntityDescriptor(entityName);
			if (down != null)
				return down;

			// Retries the cache, which the FindDescriptorsFromBizName call above may have just
			// filled with the parent biz descriptor.
			down = MemoryRepo.FindDescriptorsFromEntityName(entityName);

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - A Descriptors with entity name {0} has been found", entityName);

			return down;
		}

		/// <summary>
		/// Unlike most lookups here, an empty field name returns null instead of throwing; the
		/// result is never cached.
		/// </summary>
		public IPropertyDescriptor GetPropertyDescriptorFromDbField(string dbField)
		{
			if (string.IsNullOrEmpty(dbField)) return null;
			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - Find property descriptor from dbField {0}", dbField);

			return GetDalInstance().GetPropertyDescriptorFromDbField(dbField);
		}

		/// <summary>
		/// Ritorna tutti
		/// </summary>
		public RangeValueCollection GetRangeValueCollection(string rangeName)
		{
			// Same cache-then-DAL flow as the descriptor lookups; only non-null collections are
			// cached.
			if (String.IsNullOrEmpty(rangeName))
				throw new ArgumentNullException("rangeName");
			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - Get RangeValueCollection with range named {0}", rangeName);

			RangeValueCollection rv = MemoryRepo.GetRangeValueCollection(rangeName);
			if (rv != null)
			{
				if (Logger.IsTraceEnabled())
					Logger.Trace("DescriptorProvider - A RangeValueCollection with range named {0} has been found in cache", rangeName);
				return rv;
			}

			rv = GetDalInstance().GetRangeValueCollection(rangeName);
			if (rv != null)
			{
				MemoryRepo.Add(rv);

				if (Logger.IsTraceEnabled())
					Logger.Trace("DescriptorProvider - A RangeValueCollection with range named {0} has been found", rangeName);
			}

			return rv;
		}

		/// <summary>
		/// Maps an entity name to the name of its parent biz through the DAL, uncached;
		/// FindDescriptorsFromEntityName depends on it.
		/// </summary>
		protected string GetParentBiz(string entityName)
		{
			if (string.IsNullOrEmpty(entityName))
				throw new ArgumentNullException("entityName");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - Get parent biz name associated to entity name {0}", entityName);

			return GetDalInstance().GetBizFromEntityName(entityName);
		}

		/// <summary>
		/// The members from here to GetComponentFromBizName check their string arguments for null
		/// or empty, trace, and forward to the DAL with no caching.
		/// </summary>
		public IList<string> GetBizList(string componentName)
		{
			if (string.IsNullOrEmpty(componentName))
				throw new ArgumentNullException("componentName");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - Get biz names associated to component name {0}", componentName);

			return GetDalInstance().GetBizList(componentName);
		}

		public IList<string> GetComponentList()
		{
			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - Get component names");

			return GetDalInstance().GetComponentList();
		}

		public IList<string> GetComponentList(string groupName)
		{
			if (string.IsNullOrEmpty(groupName))
				throw new ArgumentNullException("groupName");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - Get component names associated to group name {0}", groupName);

			return GetDalInstance().GetComponentList(groupName);
		}

		public IList<string> GetGroupList()
		{
			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - Get group list");

			return GetDalInstance().GetGroupList();
		}

		public string GetGroupFromComponentName(string componentName)
		{
			if (string.IsNullOrEmpty(componentName))
				throw new ArgumentNullException("componentName");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - Get group from component name {0}", componentName);

			return GetDalInstance().GetGroupFromComponentName(componentName);
		}

		public string GetGroupFromBizName(string bizName)
		{
			if (string.IsNullOrEmpty(bizName))
				throw new ArgumentNullException("bizName");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - Get group from biz name {0}", bizName);

			return GetDalInstance().GetGroupFromBizName(bizName);
		}

		public string GetComponentFromBizName(string bizName)
		{
			if (string.IsNullOrEmpty(bizName))
				throw new ArgumentNullException("bizName");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - Get component from biz name {0}", bizName);

			return GetDalInstance().GetComponentFromBizName(bizName);
		}

		#region Legami fra entità non relazionate
		/// <summary>
		/// Resolves links between entities that have no relation, returning the property
		/// descriptors the entity is linked to.
		/// </summary>
		public IPropertyDescriptorCollection GetLinkedProperties(string entityName)
		{
			if (string.IsNullOrEmpty(entityName))
				throw new ArgumentNullException("entityName");

			bool isTraceEnabled = Logger.IsTraceEnabled();
			if (isTraceEnabled)
				Logger.Trace("DescriptorProvider - Get properties linked to entity name {0}", entityName);

			// Each tuple pairs a linked entity name (Item1) with a property name on that entity
			// (Item2).
			IEnumerable<Tuple<string, string>> linkedPropsNames = GetDalInstance().GetLinkedProperties(entityName);

			// Select is lazy, so FindDescriptorsFromEntityName runs for each tuple only while the
			// foreach below walks the sequence; an unknown entity yields null.
			IEnumerable<IPropertyDescriptor> props = linkedPropsNames.Select(
				tuple =>
				{
					string linkedEntityName = tuple.Item1;
					IEntityDescriptor linkedEntity = FindDescriptorsFromEntityName(linkedEntityName);

					if (linkedEntity == null)
						return null;

					string linkedPropName = tuple.Item2;
					return linkedEntity.Properties.Find(linkedPropName);
				});

			// Nulls are skipped: for pairs ("A","x") and ("B","y") where entity B cannot be
			// resolved, the collection holds only A's property x, assuming Find returns it.
			IPropertyDescriptorCollection list = new PropertyDescriptorCollection();
			foreach (var propertyDescriptor in props)
			{
				if (propertyDescriptor != null)
				{
					if (isTraceEnabled)
					{
						string propertyName = propertyDescriptor.PropertyName;
						string linkedEntityName = propertyDescriptor.EntityName;
						Logger.Trace("linked property '{0}' (of entity '{1}') added", propertyName, linkedEntityName);
					}
					list.Add(propertyDescriptor);
				}
			}

			return list;
		}

		/// <summary>
		/// Writes straight to the DAL with no argument checks and no logging.
		/// </summary>
		public void InsertLinkedProperties(string entityName, string entityLinked, string propertyLinked)
		{
			GetDalInstance().InsertLinkedProperties(entityName, entityLinked, propertyLinked);
		}

		#endregion

		/// <summary>
		/// Only the type is checked; entityDescriptor is passed to the DAL as given.
		/// </summary>
		public IPropertyDescriptorCollection GetPropertiesAttributiEstesi(IEntityDescriptor entityDescriptor, short? extendedAttributesType)
		{
			if (extendedAttributesType == null)
				throw new ArgumentNullException("extendedAttributesType");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - Get properties Attributi Estesi with type {0}", extendedAttributesType);

			return GetDalInstance().GetPropertiesAttributiEstesi(entityDescriptor, extendedAttributesType);
		}

		/// <summary>
		/// Asks the DAL for the entity name tied to the extended-attributes type, then resolves it
		/// through the cached entity lookup.
		/// </summary>
		public IEntityDescriptor FindDescriptorsFromAttributiEstesiTipo(short extendedAttributesType)
		{
			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - FindDescriptorsFromAttributiEstesiTipo");

			string entityName = GetDalInstance().FindEntityNameFromAttributiEstesiTipo(extendedAttributesType);

			return FindDescriptorsFromEntityName(entityName);
		}

		/// <summary>
		/// Plain pass-through to the DAL with no checks, tracing or caching.
		/// </summary>
		public IEnumerable<ISideBarItemDescriptor> GetSideBarForCurrentUser(long idVoceTs, int subIdVoceTs)
		{
			return GetDalInstance().GetSideBarForCurrentUser(idVoceTs, subIdVoceTs);
		}

		public IList<Guid> GetAllQueryIds()
		{
			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - Get all queries");

			return GetDalInstance().GetAllQueryIds();
		}

		public IList<IQueryDescriptorItemDescriptor> GetAllQueries()
		{
			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - Get all queries");

			return GetDalInstance().GetAllQueries();
		}

		/// <summary>
		/// Guid.Empty is rejected with ArgumentNullException, since a Guid cannot be null.
		/// </summary>
		public IQueryDescriptorItemDescriptor GetQuery(Guid id)
		{
			var g = Guid.Empty;
			if (g.Equals(id))
				throw new ArgumentNullException("id");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - Get query with id {0}", id);

			return GetDalInstance().GetQuery(id);
		}

		public IList<IQueryDescriptorItemDescriptor> FindQueries(string queryName)
		{
			if (string.IsNullOrEmpty(queryName))
				throw new ArgumentNullException("queryName");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - Find query with queryName {0}", queryName);

			return GetDalInstance().FindQueries(queryName);
		}

		/// <summary>
		/// The trace text says the DAL returns the first query with this name; FindQueries returns
		/// all of them.
		/// </summary>
		public IQueryDescriptorItemDescriptor GetQuery(string queryName)
		{
			if (string.IsNullOrEmpty(queryName))
				throw new ArgumentNullException("queryName");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - Get first query with queryName {0}", queryName);

			return GetDalInstance().GetQuery(queryName);
		}

		/// <summary>
		/// Null items throw ArgumentNullException; items with an empty Id throw ArgumentException
		/// naming "item".
		/// </summary>
		public void PublishQuery(IQueryDescriptorItemDescriptor item)
		{
			if (item == null)
				throw new ArgumentNullException("item");

			var g = Guid.Empty;
			if (g.Equals(item.Id))
				throw new ArgumentException("invalid id: empty", "item");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - PublishQuery '{0}','{1}'", item, item.Description);

			GetDalInstance().PublishQuery(item);
		}

		/// <summary>
		/// Publishes with an empty description.
		/// </summary>
		public void PublishNamedQuery(INamedQueryDescriptorItemDescriptor item)
		{
			PublishNamedQuery(item, "");
		}

		public void PublishNamedQuery(INamedQueryDescriptorItemDescriptor item, string description)
		{
			if (item == null)
				throw new ArgumentNullException("item");

			var g = Guid.Empty;
			if (g.Equals(item.Id))
				throw new ArgumentException("invalid id: empty", "item");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - PublishNamedQuery '{0}','{1}'", item, description);

			GetDalInstance().PublishNamedQuery(item, description);
		}

		public void DeleteNamedQuery(INamedQueryDescriptorItemDescriptor item)
		{
			if (item == null)
				throw new ArgumentNullException("item");

			var g = Guid.Empty;
			if (g.Equals(item.Id))
				throw new ArgumentException("invalid id: empty", "item");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - DeleteNamedQuery '{0}'", item);

			GetDalInstance().DeleteNamedQuery(item);
		}

		/// <summary>
		/// Delegates to DeleteQuery(Guid), so an item whose Id is empty gives false rather than an
		/// exception.
		/// </summary>
		public bool DeleteQuery(IQueryDescriptorItemDescriptor item)
		{
			if (item == null)
				throw new ArgumentNullException("item");

			return DeleteQuery(item.Id);
		}

		/// <summary>
		/// Unlike GetQuery, an empty id is not an error here: the call returns false without
		/// reaching the DAL.
		/// </summary>
		public bool DeleteQuery(Guid id)
		{
			var g = Guid.Empty;
			if (g.Equals(id))
				return false;

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - DeleteQuery '{0}'", id);

			return GetDalInstance().DeleteQuery(id);
		}

		public IList<IComponentSettingsItemDescriptor> GetAllComponentSettings(IComponentSettingsSearchDescriptor search)
		{
			if (search == null)
				throw new ArgumentNullException("search");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - GetAllComponentSettings '{0}'", search);

			return GetDalInstance().GetAllComponentSettings(search);
		}

		public IComponentSettingsItemDescriptor GetComponentSettings(IComponentSettingsBaseSearchDescriptor search, string itemName)
		{
			if (search == null)
				throw new ArgumentNullException("search");
			if (string.IsNullOrEmpty(itemName))
				throw new ArgumentNullException("itemName");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - GetComponentSettings '{0}','{1}'", search, itemName);

			return GetDalInstance().GetComponentSettings(search, itemName);
		}

		/// <summary>
		/// Only zero is rejected; negative ids are passed to the DAL.
		/// </summary>
		public IComponentSettingsItemDescriptor GetComponentSettings(int id)
		{
			if (id == 0)
				throw new ArgumentNullException("id");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - GetComponentSettings '{0}'", id);

			return GetDalInstance().GetComponentSettings(id);
		}

		public IComponentSettingsItemDescriptor GetGroupComponentSettings(IComponentSettingsSearchDescriptor search, string itemName)
		{
			if (search == null)
				throw new ArgumentNullException("search");
			if (string.IsNullOrEmpty(itemName))
				throw new ArgumentNullException("itemName");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - GetGroupComponentSettings '{0}','{1}'", search, itemName);

			return GetDalInstance().GetGroupComponentSettings(search, itemName);
		}

		/// <summary>
		/// The force flag defaults to false and is forwarded unchanged.
		/// </summary>
		public void PublishComponentSettings(IComponentSettingsItemDescriptor item, bool foceNewElement = false)
		{
			if (item == null)
				throw new ArgumentNullException("item");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - PublishComponentSettings '{0}'", item);

			GetDalInstance().PublishComponentSettings(item, foceNewElement);
		}

		public void DeleteComponentSettings(IComponentSettingsItemDescriptor item)
		{
			if (item == null)
				throw new ArgumentNullException("item");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - DeleteComponentSettings '{0}'", item);

			GetDalInstance().DeleteComponentSettings(item);
		}

		/// <summary>
		/// Same zero-only rule as GetComponentSettings(int); the DAL's result is returned as the
		/// flag.
		/// </summary>
		public bool DeleteComponentSettings(int id)
		{
			if (id == 0)
				throw new ArgumentNullException("id");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - DeleteComponentSettings '{0}'", id);

			return GetDalInstance().DeleteComponentSettings(id);
		}

		public IList<SolraDex.AlyCE.Common.Authentication.IApplicationGroup> GetAvailablesGroupsCodes()
		{
			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - GetAvailablesGroupsCodes");

			return GetDalInstance().GetAvailablesGroupsCodes();
		}

		/// <summary>
		/// The members from here to GetAllDeserializationLevels check no arguments; they trace and
		/// forward to the DAL uncached.
		/// </summary>
		public IComponentGroupDescriptor GetComponentGroupDescriptor(string groupName)
		{
			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - GetComponentGroupDescriptor '{0}'", groupName);

			return GetDalInstance().GetComponentGroupDescriptor(groupName);
		}

		public IComponentDescriptor ReadComponentDescriptor(string componentName)
		{
			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - ReadComponentDescriptor '{0}'", componentName);

			return GetDalInstance().ReadComponentDescriptor(componentName);
		}

		public IList<string> GetRangeValueCollectionList()
		{
			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - GetRangeValueCollectionList");

			return GetDalInstance().GetRangeValueCollectionList();
		}

		public IDeserializationLevelDescriptor FindDeserializationLevel(string entityName, string deserializationName)
		{
			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - FindDeserializationLevel '{0}' '{1}'", entityName, deserializationName);

			return GetDalInstance().FindDeserializationLevel(entityName, deserializationName);
		}

		public IList<IDeserializationLevelDescriptor> GetRelatedDeserializationLevels(string entityName)
		{
			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - GetRelatedDeserializationLevels '{0}'", entityName);

			return GetDalInstance().GetRelatedDeserializationLevels(entityName);
		}

		public IList<IDeserializationLevelDescriptor> GetAllDeserializationLevels()
		{
			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - GetAllDeserializationLevels");

			return GetDalInstance().GetAllDeserializationLevels();
		}

		/// <summary>
		/// A null descriptor counts as valid and returns true, while the other TryValidate members
		/// return false for null.
		/// </summary>
		public bool TryValidateBizDescriptor(IBizDescriptor bizDescriptor)
		{
			if (bizDescriptor == null)
				return true;

			var results = new List<ValidationResult>();
			// The context items carry the biz name under the key "BizDescriptor".
			var context = new ValidationContext(bizDescriptor, null,
			                                    new Dictionary<object, object> {{"BizDescriptor", bizDescriptor.BizName}});
			// The final true asks Validator to check all properties, not only the required ones.
			if (!Validator.TryValidateObject(bizDescriptor, context, results, true))
			{
				// logghiamo gli errori in buoni
				AddErrorToBag(results);
			}

			// validiamo anche un descrittore di entità
			TryValidateEntityDescriptor(bizDescriptor.EntityRoot, new List<IEntityDescriptor>());

			// The result reads the whole session message bag, so errors already in the bag before
			// this call also make it return false.
			return !ServerSession.Current.MessageBag.ContainsErrors;
		}

		/// <summary>
		/// Validates an entity, its properties, its outgoing and incoming relations, and then
		/// recurses depth first into each related entity.
		/// </summary>
		private void TryValidateEntityDescriptor(IEntityDescriptor entity, ICollection<IEntityDescriptor> entitiesDone)
		{
			// Marking the entity before recursing stops cycles: for A related to B and B related
			// back to A, B's walk finds A in the list and stops.
			entitiesDone.Add(entity);

			var results = new List<ValidationResult>();

			// Each validation context carries a localized label built from a message code and
			// names, so reported errors say which entity or property failed.
			Dictionary<object, object> sign = RetrieveSign(MessageCodes.EntityDescriptor, new[] {entity.EntityName});
			var context = new ValidationContext(entity, null, sign);
			if (!Validator.TryValidateObject(entity, context, results, true))
			{
				// logghiamo gli errori in buoni
				AddErrorToBag(results);
			}

			// validiamo le properties
			foreach (IPropertyDescriptor ipd in entity.Properties)
			{
				// A fresh results list for each object keeps earlier failures from being added to
				// the bag twice.
				results = new List<ValidationResult>();

				sign = RetrieveSign(MessageCodes.PropertyDescriptor, new[] {ipd.PropertyName, entity.EntityName});
				context = new ValidationContext(ipd, null, sign);
				if (!Validator.TryValidateObject(ipd, context, results, true))
				{
					// logghiamo gli errori in buoni
					AddErrorToBag(results);
				}
			}

			// validiamo le relazioni in uscita
			foreach (IRelationDescriptor ird in entity.InternalRelations)
			{
				results = new List<ValidationResult>();

				sign = RetrieveSign(MessageCodes.InternalRelationDescriptor, new[] { ird.RelationName, entity.EntityName });
				context = new ValidationContext(ird, null, sign);
				if (!Validator.TryValidateObject(ird, context, results, true))
				{
					// logghiamo gli errori in buoni
					AddErrorToBag(results);
				}

				results = new List<ValidationResult>();
				// The relation's Descriptions object is validated on its own with the same label,
				// since TryValidateObject does not descend into nested objects.
				context = new ValidationContext(ird.Descriptions, null, sign);
				if (!Validator.TryValidateObject(ird.Descriptions, context, results, true))
				{
					// logghiamo gli errori in buoni
					AddErrorToBag(results);
				}


				// Contains uses the collection's equality check, so the same related descriptor
				// reached from several relations is validated once.
				if (!entitiesDone.Contains(ird.DependentEntityDescriptor))
				{
					TryValidateEntityDescriptor(ird.DependentEntityDescriptor, entitiesDone);
				}
			}

			// validiamo le relazioni in entrata
			foreach (IRelationDescriptor ird in entity.ExternalRelations)
			{
				results = new List<ValidationResult>();

				sign = RetrieveSign(MessageCodes.ExternalRelationDescriptor, new[] { ird.RelationName, entity.EntityName });
				context = new ValidationContext(ird, null, sign);
				if (!Validator.TryValidateObject(ird, context, results, true))
				{
					// logghiamo gli errori in buoni
					AddErrorToBag(results);
				}


				results = new List<ValidationResult>();
				context = new ValidationContext(ird.Descriptions, null, sign);
				if (!Validator.TryValidateObject(ird.Descriptions, context, results, true))
				{
					// logghiamo gli errori in buoni
					AddErrorToBag(results);
				}

				// Incoming relations lead to further entities the same way as outgoing ones,
				// sharing the same visited list.
				if (!entitiesDone.Contains(ird.DependentEntityDescriptor))
				{
					TryValidateEntityDescriptor(ird.DependentEntityDescriptor, entitiesDone);
				}
			}
		}

		/// <summary>
		/// Validates the collection and then each range value; a null collection returns false.
		/// </summary>
		protected bool TryValidateRangeValueCollectionDescriptor(IRangeValueCollectionDescriptor item)
		{
			if (item == null)
				return false;

			var results = new List<ValidationResult>();
			var context = new ValidationContext(item, null,
			                                    new Dictionary<object, object> {{"RangeValueCollectionDescriptor", item.RangeName}});
			if (!Validator.TryValidateObject(item, context, results, true))
			{
				// logghiamo gli errori in buoni
				AddErrorToBag(results);
			}

			foreach (IRangeValueDescriptor rvd in item.RangeValues)
			{
				// Each range value gets its own new list, so its check does not depend on the
				// other values.
				TryValidateRangeItemDescriptor(rvd, new List<RangeValueDescriptor>());
			}

			return !ServerSession.Current.MessageBag.ContainsErrors;
		}

		/// <summary>
		/// Validates one range value and then its Description, each with a label built from the
		/// range name.
		/// </summary>
		protected void TryValidateRangeItemDescriptor(IRangeValueDescriptor rangeValue, List<RangeValueDescriptor> entitiesDone)
		{
			entitiesDone.Add(rangeValue as RangeValueDescriptor);

			var results = new List<ValidationResult>();

			Dictionary<object, object> sign = RetrieveSign(MessageCodes.EntityDescriptor, new[] { rangeValue.RangeName });
			var context = new ValidationContext(rangeValue, null, sign);
			if (!Validator.TryValidateObject(rangeValue, context, results, true))
			{
				// logghiamo gli errori in buoni
				AddErrorToBag(results);
			}

			results = new List<ValidationResult>();
			// The Description uses the EntityDescriptions message code for its label.
			sign = RetrieveSign(MessageCodes.EntityDescriptions, new[] { rangeValue.RangeName });
			context = new ValidationContext(rangeValue.Description, null, sign);
			if (!Validator.TryValidateObject(rangeValue.Description, context, results, true))
			{
				// logghiamo gli errori in buoni
				AddErrorToBag(results);
			}
		}

		/// <summary>
		/// Validates the component and then its Description, reusing the same context items
		/// dictionary for both.
		/// </summary>
		protected bool TryValidateComponentDescriptor(IComponentDescriptor component)
		{
			if (component == null)
				return false;

			var results = new List<ValidationResult>();
			var sign = new Dictionary<object, object> {{"ComponentDescriptor", component.ComponentName}};
			var context = new ValidationContext(component, null, sign);
			if (!Validator.TryValidateObject(component, context, results, true))
			{
				// logghiamo gli errori in buoni
				AddErrorToBag(results);
			}

			results = new List<ValidationResult>();
			context = new ValidationContext(component.Description, null, sign);
			if (!Validator.TryValidateObject(component.Description, context, results, true))
			{
				// logghiamo gli errori in buoni
				AddErrorToBag(results);
			}

			return !ServerSession.Current.MessageBag.ContainsErrors;
		}

		protected bool TryValidateDeserializationLevel(IDeserializationLevelDescriptor dlevel)
		{
			if (dlevel == null)
				return false;

			var results = new List<ValidationResult>();
			// A deserialization level is identified by two keys, the entity name and the
			// deserialization name.
			var sign = new Dictionary<object, object>
			           	{
			           		{"DeserializationLevelDescriptorEntityName", dlevel.EntityName},
			           		{"DeserializationLevelDescriptorDeserializationName", dlevel.DeserializationName}
			           	};
			var context = new ValidationContext(dlevel, null, sign);
			if (!Validator.TryValidateObject(dlevel, context, results, true))
			{
				// logghiamo gli errori in buoni
				AddErrorToBag(results);
			}

			return !ServerSession.Current.MessageBag.ContainsErrors;
		}

		/// <summary>
		/// Same two-step check as TryValidateComponentDescriptor: the group first, then its
		/// Description.
		/// </summary>
		protected bool TryValidateComponentGroupDescriptor(IComponentGroupDescriptor componentGroup)
		{
			if (componentGroup == null)
				return false;

			var results = new List<ValidationResult>();
			var sign = new Dictionary<object, object>
			           	{
			           		{
			           			"ComponentGroupDescriptor", componentGroup.GroupName
			           		}
			           	};

			var context = new ValidationContext(componentGroup, null, sign);
			if (!Validator.TryValidateObject(componentGroup, context, results, true))
			{
				// logghiamo gli errori in buoni
				AddErrorToBag(results);
			}

			results = new List<ValidationResult>();
			// An identical dictionary is rebuilt for the Description check.
			sign = new Dictionary<object, object>
			       	{
			       		{
			       			"ComponentGroupDescriptor", componentGroup.GroupName
			       		}
			       	};
			context = new ValidationContext(componentGroup.Description, null, sign);
			if (!Validator.TryValidateObject(componentGroup.Description, context, results, true))
			{
				// logghiamo gli errori in buoni
				AddErrorToBag(results);
			}

			return !ServerSession.Current.MessageBag.ContainsErrors;
		}


		/// <summary>
		/// Turns a message code and its arguments into localized text through the current session's
		/// message composer and stores it under MessageCodes.Unknown as the single context item.
		/// </summary>
		private Dictionary<object, object> RetrieveSign(long signID, string[] args)
		{
			string sign = SessionMessageComposer.Current.GetDescriptionFromCode(signID, args);
			return new Dictionary<object, object> {{MessageCodes.Unknown, sign}};
		}

		/// <summary>
		/// Converts validation results into DescriptorError messages and adds each to the current
		/// session's message bag.
		/// </summary>
		private void AddErrorToBag(IEnumerable<ValidationResult> results)
		{
			// The foreach casts every item, so each result must be a DescriptorValidationResult or
			// an InvalidCastException is thrown.
			foreach (DescriptorValidationResult result in results)
			{
				var e = new DescriptorError(result);
				// The first member name is used; when there is none, the result's own PropertyName
				// fills in.
				e.PropertyName = result.MemberNames.FirstOrDefault();
				e.ObjectName = result.ObjectName;
				if (string.IsNullOrEmpty(e.PropertyName) && !string.IsNullOrEmpty(result.PropertyName))
					e.PropertyName = result.PropertyName;
				// add bag
				ServerSession.Current.MessageBag.AddMessage(e);
			}
		}
		#endregion
		#endregion

		#region Static Fields
		/// <summary>
		/// Single lock object shared by Instance and GetDalInstance.
		/// </summary>
		private static readonly object SyncRoot = new object();
		/// <summary>
		/// Every trace call is guarded by IsTraceEnabled so message arguments are only formatted
		/// when tracing is on.
		/// </summary>
		private static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;

		#endregion

		/// <summary>
		/// Cache-then-DAL lookup for controller descriptors; a DAL miss returns null and is not
		/// cached.
		/// </summary>
		public IControllerDescriptor ReadControllerDescriptor(string controllerName)
		{
			if (string.IsNullOrEmpty(controllerName))
				throw new ArgumentNullException("controllerName");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - ReadControllerDescriptor controllerName {0}", controllerName);

			IControllerDescriptor cd = MemoryRepo.FindDescriptorsFromControllerName(controllerName);

			if (cd != null)
			{
				if (Logger.IsTraceEnabled())
					Logger.Trace("DescriptorProvider - A descriptors with controller name {0} has been found in cache", controllerName);
				return cd;
			}

			cd = GetDalInstance().ReadControllerDescriptor(controllerName);

			if (cd == null)
			{
				return null;
			}

			// The controller's manager holds the DTO descriptor whose entity links must be filled.
			IDTODescriptor dtoDescriptor = cd.ManagerDescriptor.DTODescriptor;

			// The DTO graph is filled before caching, so a cached controller descriptor always has
			// its DTO entity links already set.
			FillDTODescriptor(dtoDescriptor);

			MemoryRepo.Add(cd);

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - A descriptors with controller name {0} has been found", controllerName);

			return cd;
		}


		/// <summary>
		/// Names only, straight from the DAL without caching.
		/// </summary>
		public IList<string> ReadControllerDescriptorNamesByComponent(string componentName)
		{
			if (string.IsNullOrEmpty(componentName))
				throw new ArgumentNullException("componentName");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - ReadControllerDescriptorNamesByComponent componentName {0}", componentName);

			return GetDalInstance().ReadControllerDescriptorNamesByComponent(componentName);
		}

		/// <summary>
		/// Same cache, fill, then store order as ReadControllerDescriptor, applied to a single DTO
		/// descriptor.
		/// </summary>
		public IDTODescriptor ReadDTODescriptor(string dtoName)
		{
			if (string.IsNullOrEmpty(dtoName))
				throw new ArgumentNullException("dtoName");

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - ReadDTODescriptor dtoName {0}", dtoName);

			IDTODescriptor dto = MemoryRepo.FindDescriptorsFromDTOName(dtoName);

			if (dto != null)
			{
				if (Logger.IsTraceEnabled())
					Logger.Trace("DescriptorProvider - A descriptors with dto name {0} has been found in cache", dtoName);

				return dto;
			}

			dto = GetDalInstance().ReadDTODescriptor(dtoName);

			if (dto == null)
			{
				return null;
			}

			FillDTODescriptor(dto);

			MemoryRepo.Add(dto);

			if (Logger.IsTraceEnabled())
				Logger.Trace("DescriptorProvider - A descriptors with dto name {0} has been found", dtoName);

			return dto;
		}

		/// <summary>
		/// Links a DTO descriptor to its entity descriptor, each DTO property to the entity
		/// property it maps, and then does the same for every related DTO recursively.
		/// </summary>
		private void FillDTODescriptor(IDTODescriptor dtoDescriptor)
		{
			if (dtoDescriptor == null)
				throw new ArgumentNullException("dtoDescriptor");

			// Goes through the cached entity lookup, so filling many DTOs of one entity loads it
			// once.
			IEntityDescriptor e = FindDescriptorsFromEntityName(dtoDescriptor.EntityName);

			dtoDescriptor.Entity = e;

			foreach (IDTOPropertyDescriptor property in dtoDescriptor.Properties)
			{
				// string.Equals is ordinal and case-sensitive, and Single throws
				// InvalidOperationException when no entity property or more than one has the
				// mapped name.
				IPropertyDescriptor pd = e.Properties.Single(p => string.Equals(property.EntityPropertyName, p.PropertyName));
				property.EntityPropertyDescriptor = pd;
			}

			foreach (IDTORelationDescriptor r in dtoDescriptor.Relations)
			{
				IDTODescriptor relatedDto = r.RelatedDTO;
				// A null related DTO throws ArgumentNullException at the start of this recursive
				// call.
				FillDTODescriptor(relatedDto);
			}
		}
	}
}
