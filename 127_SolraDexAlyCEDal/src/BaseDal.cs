/*
 * Loads and saves entity graphs described by metadata descriptors, using Dapper for reads and
 * hand-built ADO.NET commands for insert, update and delete. Reads go through InternalQuery, which
 * builds SQL from a QueryInfo, optionally pages it, maps rows to the type resolved from the
 * descriptor, and can serve repeated queries from a per-instance cache kept between the outermost
 * StartRead and EndRead. Get loads a root entity, and FillRelations then walks its relation
 * descriptors as a deserialization chain directs, recursing through FillEntity for each child.
 * Saves and deletes run inside a TransactionScope and walk internal relations recursively; a step
 * that reports false makes the public method return before Complete, so the scope is disposed
 * uncompleted. Optimistic concurrency relies on a timestamp property that is added to WHERE
 * clauses and read back after each write.
 */
#region using directives

using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Threading;
using System.Transactions;
using Dapper;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Dal.Annotations;
using SolraDex.AlyCE.Dal.DeserializationLevel;
using SolraDex.AlyCE.Dal.Exceptions;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Shared.Logging;
using IDbConnection = System.Data.IDbConnection;

#endregion

namespace SolraDex.AlyCE.Dal
{
	/// <summary>
	/// Generic DAL for one root entity type. The private _readCache maps a string built from the
	/// QueryInfo and the final SQL to the list that query returned. The private _readCounter tracks
	/// how deeply StartRead/EndRead pairs are nested, so the cache lives exactly as long as the
	/// outermost read bracket.
	/// </summary>
	public abstract class BaseDal<TEntity, TKey, TEntityList> : BaseCommonDal<TEntity, TKey, TEntityList>, IDal<TEntity, TKey, TEntityList>, IDalSimpleSearchable, IDalReaderWithCache
		where TEntity : BaseEntity, IEntity, new()
		where TKey : BaseKey, IEntityKey
		where TEntityList : EntityCollection<TEntity>, new()
	{
		private readonly IDictionary<string, IList<BaseEntity>> _readCache = new Dictionary<string, IList<BaseEntity>>();

		private int _readCounter = 0;

		#region Constructor

		#endregion

		#region Init Descriptor

		protected override MetaData.DescriptorsProvider.IDescriptorProvider GetDescriptorProvider()
		{
			// Every descriptor lookup made by the base class goes through this shared instance.
			return MetaData.Descriptors.DescriptorProvider.Instance;
		}
		#endregion

		#region IDal<TEntity,TKey,TEntityList> Members
		// tentativo di risolvere l'esposizione a NHibernate dei contenuti di TEntity (metodo protetto ApplyInstanceDefaults nascosto da Broker )
		void IDal<TEntity, TKey, TEntityList>.ApplyInstanceDefaults(TEntity item)
		{
			// Explicit interface implementation that forwards to the protected
			// ApplyInstanceDefaults, so callers that hold only the IDal interface can still apply
			// defaults.
			ApplyInstanceDefaults(item);
		}
		#endregion

		#region IDalBase Members
		public override void StartRead()
		{
			// Only the outermost StartRead opens the base read and empties the cache; nested calls
			// just raise the counter, so inner reads reuse entries cached by outer ones.
			if (_readCounter == 0)
			{
				base.StartRead();
				_readCache.Clear();
			}
			// The zero check above and this increment are two separate steps, not a single atomic
			// operation.
			Interlocked.Increment(ref _readCounter);
		}

		public override void EndRead()
		{
			// Math.Max clamps the counter at zero. For example, with the counter at 0 an extra
			// EndRead decrements to -1, stores 0, and then runs base.EndRead and the cache clear
			// again.
			_readCounter = Math.Max(0, Interlocked.Decrement(ref _readCounter));
			// When the last nested reader finishes, the base read is closed and the cache is
			// emptied, so cached lists never outlive the read bracket.
			if (_readCounter == 0)
			{
				base.EndRead();
				_readCache.Clear();
			}
		}

		#endregion

		#region Read support

		private IList<BaseEntity> InternalQuery(QueryInfo queryInfo, IDbConnection conn)
		{
			// Shared read path for Get, FillRelations, Search and the re-reads made after a failed
			// update or delete. It returns a list of BaseEntity instances of the descriptor's
			// resolved type, each marked Unchanged.
			if (queryInfo == null)
				throw new ArgumentNullException("queryInfo");
			if (conn == null)
				throw new ArgumentNullException("conn");
			IEntityDescriptor descriptor = queryInfo.Descriptor;
			// Only descriptors mapped to a table can be queried; any other descriptor is treated
			// as a caller error.
			if (!descriptor.IsDBmapped)
				throw new ArgumentException(String.Format("expected dbmapped descriptor '{0}'", descriptor), "queryInfo");
			// se l'entità è Free Extension non ha senso fare una query
			if (descriptor.IsFreeExtension)
				return new BaseEntity[0];

			// The false argument asks DalHelper for a row-returning statement; InternalCount
			// passes true for the count form.
			string sq = DalHelper.CreateSqlStatement(queryInfo,false);
			PagingInfo paging = queryInfo.Paging;
			// Paging wraps the statement as a derived table and filters on its [__rownum__]
			// column, which the inner statement must supply.
			bool useOracleOrderRank = paging != null;
			if (useOracleOrderRank)
			{
				// Bounds are exclusive below and inclusive above. For example, PageSize 20 and
				// CurrentPage 2 give startRow 40 and lastRecord 60, so rows 41 to 60 come back and
				// CurrentPage is zero-based.
				int startRow = paging.PageSize * paging.CurrentPage;
				int lastRecord = paging.PageSize * (paging.CurrentPage + 1);
				sq = String.Format(
				   "SELECT * FROM ({0}) d WHERE d.{3} > {1} AND d.{3} <= {2}",
				   sq, startRow, lastRecord, "[__rownum__]");
			}

			// The key combines the QueryInfo's string form with the final SQL, so the same query
			// on different pages gets separate entries.
			string cachekey = String.Format("{0}_{1}", queryInfo, sq);
			// A cache hit returns the same list instance that was stored, so callers share those
			// entity objects; it also skips the Unchanged reset below.
			if (UseCache && _readCache.ContainsKey(cachekey))
			{
				if (Logger.IsDebugEnabled())
					Logger.Debug("found data in cache: {0}", cachekey);
				return _readCache[cachekey];
			}
			
			ITypeInfoDescriptor typeinfoDescriptor = descriptor.TypeInfoDescriptor;
			var activation = typeinfoDescriptor.Activation;
			// The row type comes from the descriptor's activation information rather than from
			// TEntity, which lets related entities of other types be read through the same DAL.
			Type type = activation.ResolveType();
			if (type == null)
			{
				string errormessage = String.Format(
					"ResolveType error: 'null' => Activation='{0}'",
					activation);
				if (Logger.IsErrorEnabled()) Logger.Error("InternalQuery: TypeInfoDescriptor.{0}", errormessage);
				throw new InvalidOperationException(errormessage);
			}
			// Dapper maps each row to the resolved type, with parameters built from the query's
			// where conditions, and the results are cast to BaseEntity.
			var reslut = conn.Query(type, sq, DalHelper.CreateQueryParams(queryInfo.Wheres))
				.Cast<BaseEntity>();
			// Materialized once so the state loop and the cache both work on one concrete list.
			var list = reslut as IList<BaseEntity> ?? reslut.ToList();
			foreach (var baseEntity in list)
			{
				// Freshly read entities must start as Unchanged so the save logic only writes what
				// is later modified.
				baseEntity.State = State.Unchanged;
			}
			// The second ContainsKey test stops Add from throwing on a duplicate key.
			if (UseCache && !_readCache.ContainsKey(cachekey))
			{
				if (Logger.IsDebugEnabled())
					Logger.Debug("stored data in cache: {0}", cachekey);
				_readCache.Add(cachekey, list);
			}

			return list;
		}

		private int InternalCount(QueryInfo queryInfo, IDbConnection conn)
		{
			// Count variant of InternalQuery. It has no cache and no paging, and a free-extension
			// descriptor is rejected here instead of yielding an empty result.
			if (queryInfo == null)
				throw new ArgumentNullException("queryInfo");
			if (conn == null)
				throw new ArgumentNullException("conn");
			IEntityDescriptor descriptor = queryInfo.Descriptor;
			if (!descriptor.IsDBmapped)
				throw new ArgumentException(String.Format("expected dbmapped descriptor '{0}'", descriptor), "queryInfo");
			// se l'entità è Free Extension non ha senso fare una query
			if (descriptor.IsFreeExtension)
				throw new ArgumentException(String.Format("expected not FreeExtension descriptor '{0}'", descriptor), "queryInfo");
			
			var sq = DalHelper.CreateSqlStatement(queryInfo, true);
			var paramList = DalHelper.CreateQueryParams(queryInfo.Wheres);
			// QuerySingle<int> expects exactly one row holding the count.
			return conn.QuerySingle<int>(sq, paramList);
		}

		protected override TEntity Get(TKey key, IDeserializationLevel dlevel)
		{
			// Loads one root entity by key inside its own read bracket, so any nested reads it
			// triggers share one cache.
			if (key == null)
				throw new ArgumentNullException("key");
			if (dlevel == null)
				throw new ArgumentNullException("dlevel");
			try
			{
				StartRead();
				var session = ServerSession.Current;
				var connProvider = session.ConnectionProvider;
				using (var connWrap = connProvider.Wrap())
				{
					IEntityDescriptor descriptor = RootEntityDescriptor;

					QueryInfo queryInfo =
						DalHelper.CreateQueryInfo(key, descriptor);

					var conn = connWrap.Connection;
					var query = InternalQuery(queryInfo, conn);
					// SingleOrDefault throws if the key matches more than one row; a missing row
					// gives null, which is still passed to GetEntityRoot.
					BaseEntity baseEntity = query.SingleOrDefault();
					if (baseEntity != null)
					{

						// Properties typed Variante that are not mapped to a column cannot be read
						// from the row, so their values are copied from the same-named property on
						// the key.
						var virtualProperties = descriptor.Properties.Where(x => x.PropertyDomainInfo.GEType==FormatTypeEnum.Variante && !x.IsDBMapped);
						foreach (var vp in virtualProperties)
						{
							Type type = key.GetType();
							String keyPropertyName = vp.PropertyName;
							PropertyInfo pi = type.GetProperty(keyPropertyName);
							// The key type must expose a property with the same name, otherwise
							// the virtual value has no source.
							if (pi == null)
							{
								String message = String.Format(
									"Expected 'Variante' property '{0}' not found in key '{1}'", keyPropertyName,
									type.Name);
								if (Logger.IsErrorEnabled())
									Logger.Error(message);
								throw new InvalidOperationException(message);
							}
							Object v = key.GetPropertyValue(keyPropertyName);
							// A null key value is rejected, because these properties must always
							// carry a value.
							if (v == null)
							{
								String message = String.Format(
									"Expected 'Variante' property '{0}' NOT NULL in key '{1}'", keyPropertyName,
									type.Name);
								if (Logger.IsErrorEnabled())
									Logger.Error(message);
								throw new InvalidOperationException(message);
							}
							baseEntity.SetPropertyValue(keyPropertyName, v);
							if (Logger.IsInfoEnabled())
								Logger.Info("Entity {0}: set property '{1}' with value '{2}' (from key)", descriptor.EntityName, vp.PropertyName, v);
						}

					}
					DeserializationChain chain = GetDeserializationChain(dlevel);
					// The chain built from dlevel decides which relations FillEntity loads below
					// the root.
					return GetEntityRoot(descriptor, baseEntity, chain, conn);
				}
			}
			finally
			{
				// Runs even when loading throws, so the read counter stays balanced and the cache
				// is released by the outermost call.
				EndRead();
			}
		}

		private TEntity GetEntityRoot(IEntityDescriptor descriptor, BaseEntity entity, DeserializationChain chain,
									  IDbConnection conn)
		{
			if (descriptor == null)
				throw new ArgumentNullException("descriptor");
			if (conn == null)
				throw new ArgumentNullException("conn");

			// The true argument asks FillEntity to set states while it fills the graph.
			FillEntity(entity, descriptor, conn, chain, true);
			return (TEntity) entity;
		}

		protected override void FillExternalEntities(BaseEntity entity, IEntityDescriptor descriptor, object ctx,
													 DeserializationChain chain, bool setState)
		{
			// The base class passes the connection as an untyped context; both Fill overrides cast
			// it back and share FillRelations, differing only in the external flag.
			var conn = (IDbConnection) ctx;
			FillRelations(entity, descriptor, true, conn, chain, setState);
		}

		protected override void FillInternalEntities(BaseEntity entity, IEntityDescriptor descriptor, object ctx,
													 DeserializationChain chain, bool setState)
		{
			var conn = (IDbConnection) ctx;
			FillRelations(entity, descriptor, false, conn, chain, setState);
		}

		private void FillRelations(BaseEntity entity, IEntityDescriptor descriptor,  bool isExternalRelation,
								   IDbConnection conn, DeserializationChain chain, bool setState)
		{
			// Loads the navigation properties of one entity, one relation at a time, for the
			// relations selected by GetRelationChain. A null entity (for example a missing single
			// child) is silently skipped.
			if (conn == null)
				throw new ArgumentNullException("conn");
			if (entity == null)
				return;
			var extensibleEntity = entity as IExtensibleEntity;
			// For external loading of an extensible entity whose runtime type name equals the
			// descriptor name, the entity's own descriptor is loaded first. The recursive call
			// passes a null chain and setState false.
			if (isExternalRelation && extensibleEntity != null
				&& String.Equals(descriptor.EntityName, entity.GetType().Name))
			{
				IEntityDescriptor entityDescriptor = extensibleEntity.GetEntityDescriptor();
				FillRelations(entity, entityDescriptor,true,conn,null,false);
			}

			var urbainDescriptorChains = GetRelationChain(descriptor, chain, isExternalRelation);
			foreach (var urbainDescriptor in urbainDescriptorChains)
			{
				IRelationDescriptor rdesc = urbainDescriptor.RelationDescriptor;
				// Free-extension relations are filled only in the external pass.
				if (rdesc.IsFreeExtension && !isExternalRelation)
				{
					continue;
				}

				var propertyName = rdesc.PrincipalNavigationPropertyName;
				// A relation without a principal navigation property has no place to store its
				// result, so it is skipped.
				if (String.IsNullOrEmpty(propertyName))
				{
					continue;
				}

				var relChain = urbainDescriptor.DeserializationChain;
				// Without an explicit chain for this relation, the descriptor's own
				// deserialization level string is parsed.
				if (relChain == null)
					relChain = DeserializationLevelParser.Parse(rdesc.GetDLevel());

				QueryInfo queryInfo = DalHelper.CreateQueryInfo(entity, rdesc);
				var query = InternalQuery(queryInfo, conn);
				// Free-extension relations keep at most the first row, registered on the
				// extensible entity under the navigation property name.
				if (rdesc.IsFreeExtension)
				{
					if (extensibleEntity == null)
						throw new InvalidOperationException("Not an extensible entity");
					BaseEntity firstOrDefault = query.FirstOrDefault();
					if (firstOrDefault != null)
						extensibleEntity.AddExternalEntity(propertyName, firstOrDefault);
				}
				else if (rdesc.IsSingleMultiplicity())
				{
					// Single multiplicity: the Variante value is copied to the child first, then
					// the child is attached and filled. State information is added only in the
					// internal pass.
					var baseEntity = query.SingleOrDefault();
					HandleExternalVariante(entity, baseEntity, rdesc);
					HandleSingleMultiplicity(entity, propertyName, baseEntity, queryInfo.Descriptor, conn, relChain, setState);
					if (!isExternalRelation && baseEntity != null )
						HandleActualAndAvailableStates(entity, baseEntity);
				}
				else
				{
					// Every other relation is treated as a collection.
					HandleMultiMultiplicity(entity, propertyName, query, queryInfo.Descriptor, conn, relChain, setState);
				}
			}
		}

		private void HandleActualAndAvailableStates(BaseEntity parent, BaseEntity child)
		{
			// Only a child that is the current-state entity gets its actual state and the parent's
			// available states attached.
			if (String.Equals(child.CurrentEntityDescriptor.EntityName, StatoAttualeInfo.EntityRootName))
			{
				var sm = new StatoManager();
				object actualStateKey = child.GetPropertyValue("IdstatoCo4c");
				// The IdstatoCo4c value is converted to Int16 before it is looked up; a null value
				// becomes 0.
				RangeValueItem actualState = sm.GetActualState(child, Convert.ToInt16(actualStateKey));
				if (actualState != null)
					child.SetPropertyValue(StatoAttualeInfo.ActualState, actualState);
				RangeValueCollection rvcoll = sm.GetAvailableStates(parent);
				if (rvcoll != null)
					child.SetPropertyValue(StatoAttualeInfo.AvailableStates, rvcoll);
			}
		}

		private void HandleExternalVariante(BaseEntity principal, BaseEntity child, IRelationDescriptor relation)
		{
			// Copies the principal's Variante association value onto the child's single Variante
			// property that is not DB-mapped, because the child's row cannot supply it.
			if (child == null)
				return;
			if (principal == null)
				throw new ArgumentNullException("principal");
			if (relation == null)
				throw new ArgumentNullException("relation");

			const FormatTypeEnum VARIANTE_GE_TYPE = FormatTypeEnum.Variante;

			var propVars = relation.PrincipalAssociationProperties.Where(
				p => p.PropertyDomainInfo.GEType == VARIANTE_GE_TYPE).ToList();

			// Nothing to copy when the relation has no Variante association property.
			if (!propVars.Any())
				return;

			IEntityDescriptor childDescriptor = relation.DependentEntityDescriptor;
			if (childDescriptor==null)
			{
				String failMsg = String.Format("DependentEntityDescriptor NULL for relation '{0}'",relation.RelationName);
				if (Logger.IsErrorEnabled())
					Logger.Error("HandleExternalVariante: {0}", failMsg);
				throw new InvalidOperationException(failMsg);
			}


			var notDbMappedTypeVars = childDescriptor.Properties.Where(x => x.PropertyDomainInfo.GEType == VARIANTE_GE_TYPE && !x.IsDBMapped).ToList();
			if (!notDbMappedTypeVars.Any())
				return;

			// Single throws if the relation has more than one Variante association property; the
			// count check below applies only to the child side.
			var propVar = propVars.Single();
			Object propValue = principal.GetPropertyValue(propVar.PropertyName);
			// A second unmapped Variante property on the child would make the target ambiguous, so
			// it is rejected.
			if (notDbMappedTypeVars.Count > 1)
			{
				string failMsg = String.Format("Expected exactly ONE 'Variante NOT DbMapped' property, but was '{0}'", notDbMappedTypeVars.Count);
				throw new InvalidOperationException(failMsg);
			}

			var notDbMappedTypeVar = notDbMappedTypeVars.Single();
			child.SetPropertyValue(notDbMappedTypeVar.PropertyName, propValue);
		}

		private void HandleSingleMultiplicity(IEntity principalEntity, String propertyName, BaseEntity child,
											  IEntityDescriptor dependentDescriptor,
											  IDbConnection conn,
											  DeserializationChain relChain, bool setState)
		{
			// The navigation property is set even when child is null, so a missing row clears any
			// earlier value.
			principalEntity.SetPropertyValue(propertyName, child);
			if (child == null)
				return;
			// A null chain means this child's subgraph is not loaded, so only its original-value
			// tracking is set up.
			if (relChain == null)
			{
				HandleOriginalTrackingValueEntity(child);
				return;
			}

			FillEntity(child, dependentDescriptor, conn, relChain, setState);
		}

		private void HandleMultiMultiplicity(IEntity principalEntity, String propertyName, IEnumerable<BaseEntity> query,
											 IEntityDescriptor dependentDescriptor,
											 IDbConnection conn,
											 DeserializationChain relChain, bool setState)
		{
			// Builds the collection type that the dependent descriptor expects, tied to the
			// principal entity, and assigns it before any children are filled.
			var children = DalHelper.AsEntityCollection(dependentDescriptor, query, principalEntity);
			principalEntity.SetPropertyValue(propertyName, children);

			if (children == null)
				return;

			if (relChain == null)
			{
				// As in the single case, a null chain stops loading at this level after the
				// tracking setup.
				foreach (IEntity child in children)
				{
					HandleOriginalTrackingValueEntity(child);
				}
				return;
			}

			// Fills the whole collection in one call instead of once per child.
			FillEntity(children, dependentDescriptor, conn, relChain, setState);
		}

		#endregion

		#region Simple Search implementation
		/// <summary>
		/// Esegue una ricerca utilizzando i parametri forniti in <paramref name="info">info</paramref>.
		/// </summary>
		///<remarks>
		/// <b>Nota:</b> La ricerca non innesca il caricamento delle navigation properties; è cura del chiamante
		/// definire i livelli di deserializzazione necessari.
		/// </remarks>
		/// <param name="info">
		/// Le specifiche di ricerca.
		/// </param>
		/// <returns>
		/// Una collezione di entità corrispondenti ai criteri di ricerca passati come input.
		/// </returns>
		public override EntityCollection<BaseEntity> Search(SimpleSearchRequestInfo info)
		{
			// Unlike Get, this does not call StartRead, so the cache is used only if a read
			// bracket is already open around the call.
			if (info == null)
				throw new ArgumentNullException("info");

			var session = ServerSession.Current;
			var connProvider = session.ConnectionProvider;
			using (var connWrap = connProvider.Wrap())
			{
				IEntityDescriptor descriptor = DalHelper.GetDescriptor(info);
				QueryInfo queryInfo = DalHelper.CreateQueryInfo(info, descriptor);
				var conn = connWrap.Connection;
				var result = InternalQuery(queryInfo, conn);
				foreach (var baseEntity in result)
				{
					// Only tracking is set up; navigation properties are never loaded here.
					HandleOriginalTrackingValueEntity(baseEntity);
				}
				// The result is wrapped in a new collection, so the caller can change its
				// membership without touching a cached list.
				return new EntityCollection<BaseEntity>(result);
			}
		}

		/// <summary>
		/// Conta gli elementi risultanti da una ricerca.
		/// </summary>
		///<param name="info">
		/// Le specifiche di ricerca.
		/// </param>
		///<returns>
		/// il numero di occorrenze corrispondenti ai criteri specificati su <paramref name="info">info</paramref>.
		///</returns>
		public override int SearchCount(SimpleSearchRequestInfo info)
		{
			if (info == null)
				throw new ArgumentNullException("info");

			var session = ServerSession.Current;
			var connProvider = session.ConnectionProvider;
			using (var connWrap = connProvider.Wrap())
			{
				IEntityDescriptor descriptor = DalHelper.GetDescriptor(info);
				// CreateQueryCount produces a QueryInfo for the count statement that InternalCount
				// builds with the true flag.
				QueryInfo queryInfo = DalHelper.CreateQueryCount(info, descriptor);
				var conn = connWrap.Connection;
				return InternalCount(queryInfo, conn);
			}
		}
		#endregion

		#region IDalSave Members

		private TransactionScope GetTransactionScope()
		{
			// Required joins an ambient transaction when one exists, so nested saves and deletes
			// commit or roll back together.
			var txOpts = AbstractConnectionProvider.GetTransactionOptions();
			return new TransactionScope(TransactionScopeOption.Required, txOpts);
		}

		/// <summary>
		/// Applica le modifiche effettuate a <paramref name="item">item</paramref> al
		/// database.
		/// </summary>
		protected override void SaveImplementation(TEntity item)
		{
			// Writes one root entity graph in a single transaction scope, chosen by the root's
			// State.
			if (item == null)
				throw new ArgumentNullException("SaveImplementation: item");
			bool entityCompleted = true;
			var session = ServerSession.Current;
			var connProvider = session.ConnectionProvider;
			using (var tx = GetTransactionScope())
			{
				using (var connWrap = connProvider.Wrap())
				{
					DbConnection conn = connWrap.Connection;
					switch (item.State)
					{
						// An Unchanged root is only logged and the scope still completes, so
						// nothing is written for it or its children.
						case State.Unchanged:
							if (Logger.IsDebugEnabled())
								Logger.Debug(
									"SaveImplementation: tentativo di salvataggio di un'entità in stato Unchanged :" + item);
							break;
						// Deleted roots must go through DeleteImplementation, not through a save.
						case State.Deleted:
							throw new ArgumentOutOfRangeException(
								"SaveImplementation->entità in Stato errato: " + item.State);
						case State.New:
							// A false result means a row count of zero somewhere in the graph;
							// returning here skips Complete so the scope rolls back on dispose.
							entityCompleted = InsertEntity(conn, item);
							if (!entityCompleted)
								return;
							break;
						case State.Changed:
							entityCompleted = UpdateEntity(conn, item);
							if (!entityCompleted)
								return;
							break;
						default:
							throw new ArgumentOutOfRangeException(
								"SaveImplementation->Enumerazione di State non gestita: " + item.State);
					}
					// Reached only when every part of the graph reported success.
					tx.Complete();
				}
			}
		}

		protected override TEntity SaveAndReloadImplementation(TEntity item)
		{
			// After a successful save, original values are cleared and the whole graph is marked
			// Unchanged, so the returned item matches the database.
			SaveImplementation(item);

			var dirty = item as IDirtyOriginalValueTrackingEntity;
			if (dirty != null)
				dirty.ClearAllOriginalValues();

			// tutto il grafo dell'entità richiesta e salvata più le entità correlate caricate successivamente
			// portato a unchanged
			SetAllEntitiesState(State.Unchanged, item,
								RootEntityDescriptor);
			return item;
		}



		private bool InsertEntity(DbConnection conn, BaseEntity entity)
		{
			// Inserts the entity row, then its dependent entities, depth first. The principal row
			// goes first so its generated identity can be copied to the children.
			if (entity.State != State.New)
				throw new ArgumentException("Insert->entità in stato non valido: " + entity.State);
			int result = 1;
			bool entityCompleted = false;
			result = InsertCore(conn, entity);
			// Zero affected rows stops the whole insert; the caller's transaction then rolls back.
			if (result == 0)
				return false;
			IEnumerable<IRelationDescriptor> relations = entity.CurrentEntityDescriptor.InternalRelations;
			foreach (IRelationDescriptor relation in relations.Where(r => !r.IsFreeExtension))
			{
				// The pointer is the principal's DB-mapped identity association property, whose
				// value exists only after InsertCore has run.
				var pointer = relation.PrincipalAssociationProperties.FirstOrDefault(p => p.IsDBMapped && p.PropertyDBMapDescriptor.FieldStoreType == FieldStoreType.Pointer);
				if (relation.IsSingleMultiplicity())
				{
					string propName = relation.PrincipalNavigationPropertyName;
					var dependentEntity = (BaseEntity)entity.GetPropertyValue(propName);
					if (pointer != null && dependentEntity != null)
					{
						var keyDescriptor = relation.DependentAssociationProperties.FirstOrDefault();

						// The new identity is copied to the first dependent association property,
						// linking the child row to the inserted parent.
						dependentEntity.SetPropertyValue(keyDescriptor.PropertyName, entity.GetPropertyValue(pointer.PropertyName));
					}
					if (dependentEntity != null)
					{
						// The current-state child is written through the state manager, and the
						// entity named PubblicazioneAttualeCO is skipped entirely; any other child
						// is inserted recursively.
						if (dependentEntity.CurrentEntityDescriptor.EntityName.Equals(StatoAttualeInfo.EntityRootName))
							entityCompleted = InsertOrUpdateStatoAttuale(entity, dependentEntity);
						else if (dependentEntity.CurrentEntityDescriptor.EntityName.Equals("PubblicazioneAttualeCO"))
							continue;
						else
							entityCompleted = InsertEntity(conn, dependentEntity);
					}
					else
						entityCompleted = true;

					if (!entityCompleted)
						return false;
				}
				else
				{
					// Collection relation: each child gets the pointer value and is inserted. The
					// collection is assumed to be non-null here.
					var query = (IEnumerable<BaseEntity>)entity.GetPropertyValue(relation.PrincipalNavigationPropertyName);
					foreach (var dependentEntity in query)
					{
						if (pointer != null)
						{
							IPropertyDescriptor keyDescriptor;
							// With several dependent association properties, the one at the
							// pointer's position in the principal list is used. For example,
							// principal properties [Code, Id] with the pointer Id at index 1
							// select dependent property 1.
							if (relation.DependentAssociationProperties.Count > 1)
							{
								var ptype = relation.PrincipalAssociationProperties.ToList().IndexOf(pointer);
								keyDescriptor = relation.DependentAssociationProperties[ptype];
							}
							else
							{
								keyDescriptor = relation.DependentAssociationProperties.Single();
							}
						   
							dependentEntity.SetPropertyValue(keyDescriptor.PropertyName, entity.GetPropertyValue(pointer.PropertyName));
						}

						entityCompleted = InsertEntity(conn, dependentEntity);
						if (!entityCompleted)
							return false;


					}
				}
			}
			return true;
		}

		/// <summary>
		/// Eseguire l'inserimento fisico di <paramref name="entity">entity</paramref>,
		/// postulando l'integrità dei dati al momento della persistenza.
		/// </summary>
		/// <param name="entity">
		/// L'entità da persistere
		/// </param>
		/// <returns>
		/// Il numero di righe coinvolte dall'operazione di persistenza.
		/// </returns>
		private int InsertCore(DbConnection conn, BaseEntity entity)
		{
			// Builds and runs one parameterized INSERT from the descriptor. It fills in the
			// generated identity and the new timestamp on the entity and returns the affected row
			// count.
			if (entity == null)
				throw new ArgumentNullException("InsertCore: entity");
			if (conn == null)
				throw new ArgumentNullException("InsertCore: conn");

			if (entity.State != State.New)
				throw new ArgumentException("InsertCore->entità in stato non valido: " + entity.State);

			// verifica della validità della entità
			if (!entity.Validate())
				throw new ArgumentException("InsertCore->Entità " + entity + "non valida.");

			IEntityDescriptor descriptor = entity.CurrentEntityDescriptor;

			IList<IPropertyDescriptor> propDescriptorList = descriptor.Properties.Where(d => d.IsDBMapped).ToList();
			// The table name is taken from the first DB-mapped property, so all mapped properties
			// are assumed to share one table.
			String tableName = propDescriptorList.First().PropertyDBMapDescriptor.TableName;

			//Preparo la lista di chiavi e valori presenti sul db
			IDictionary<String, object> valuesDictionary = propDescriptorList
				.Where(p => p.IsDBMapped && 
					p.PropertyDBMapDescriptor.FieldStoreType != FieldStoreType.Pointer &&
					!String.Equals("timestamp",p.PropertyDBMapDescriptor.DbTypeName) &&
					entity.GetPropertyValue(p.PropertyName) != null).ToDictionary(p => String.Format("@{0}", p.PropertyDBMapDescriptor.FieldName), p => entity.GetPropertyValue(p.PropertyName));
			String pString = String.Join(", ", valuesDictionary.Keys);
			// Removing the @ turns the parameter list into the column list. For example "@Name,
			// @Code" becomes "Name, Code".
			String vString = pString.Replace("@", "");
			String sqlstring = String.Format("INSERT INTO {0}({1}) VALUES ({2})", tableName, vString, pString);

			// SingleOrDefault throws if more than one mapped property is a pointer.
			var identityPropDescriptor =
				propDescriptorList.SingleOrDefault(
					p => p.PropertyDBMapDescriptor.FieldStoreType == FieldStoreType.Pointer);
			// The identity generated by this insert is captured in the same batch.
			if (identityPropDescriptor != null)
				sqlstring += "; SET @__scope_identity = SCOPE_IDENTITY()";

			// The connection is enlisted explicitly in the ambient transaction before the command
			// runs.
			conn.EnlistTransaction(Transaction.Current);

			int result;
			object scopeIdentity = null;
			using (var cmd = conn.CreateCommand())
			{
				cmd.CommandText = sqlstring;
				IDbDataParameter identityParameter = null;
				if (identityPropDescriptor != null)
				{
					identityParameter = cmd.CreateParameter();
					identityParameter.ParameterName = "@__scope_identity";
					// Decimal with precision 38 and scale 0 matches the numeric type that
					// SCOPE_IDENTITY returns.
					identityParameter.DbType = DbType.Decimal;
					identityParameter.Precision = 38;
					identityParameter.Scale = 0;
					identityParameter.Direction = ParameterDirection.Output;
					cmd.Parameters.Add(identityParameter);
				}
				foreach (var item in valuesDictionary)
				{
					IDbDataParameter parameter = cmd.CreateParameter();
					//valuesDictionary.Keys disponiamo di @propertyFieldName
					parameter.ParameterName = item.Key;
					parameter.Value = item.Value;
					cmd.Parameters.Add(parameter);
				}
				if (Logger.IsDebugEnabled())
					Logger.Debug("InsertCore per l'entità {0} eseguita query :{1}", descriptor.EntityName,
								 cmd.CommandText);
				// The output parameter is readable only after execution, so its value is captured
				// inside the using block.
				result = cmd.ExecuteNonQuery();
				if (identityParameter != null)
					scopeIdentity = identityParameter.Value;
				
			}
			//Anche se è una singola riga, l'esito può anche ritornare 0

			if (identityPropDescriptor != null && result > 0)
			{
				// SCOPE_IDENTITY, captured in the insert batch, is the identity generated by this insert.
				// The value is converted to the property's declared CLR type; Type.GetType throws
				// if that name cannot be resolved.
				var ident = scopeIdentity;
				string propTypeString = identityPropDescriptor.PropertyDomainInfo.SystemTypeName;
				// The identity arrives as a decimal and is converted to the property's declared
				// type, for example to Int32 for an int key.
				Type propType = Type.GetType(propTypeString, true);
				entity.SetPropertyValue(identityPropDescriptor.PropertyName, Convert.ChangeType(ident, propType));
			}

			// SingleOrDefault throws if more than one property uses timestamp concurrency.
			var timestampPropDescriptor =
				descriptor.Properties.SingleOrDefault(
					p => p.ConcurencyStrategy == OptimisticConcurrencyStrategy.Timestamp);
			if (timestampPropDescriptor != null && result > 0)
			{
				// The row's own rowversion is read back by key and stored as the new timestamp
				// so a later update or delete can check it.
				var keySearchGroup = DalHelper.CreateSearchGroup(entity,
					descriptor.Properties.Where(d => d.IsKey && d.IsDBMapped).ToList());
				// The read-back uses the key values, which must already be on the entity,
				// including an identity set just above.
				var ident = ReadTimestamp(conn, tableName, timestampPropDescriptor, keySearchGroup);
				entity.SetPropertyValue(timestampPropDescriptor.PropertyName, ident);
			}
			return result;
		}

		/// <summary>
		/// Esegue l'update fisico di <paramref name="entity">entity</paramref>
		/// postulando l'integrità dei dati al momento della persistenza.
		/// </summary>
		/// <param name="entity">
		/// L'entità da persistere.
		/// </param>
		/// <returns>
		/// true se l'operazione va a buon fine, altrimenti false.
		/// </returns>
		private bool UpdateEntity(DbConnection conn, BaseEntity entity)
		{
			// Updates the entity row if it is Changed, then visits every internal relation
			// whatever the entity's state, so changes deep in an otherwise unchanged graph are
			// still saved.
			int result = 1;
			bool entityCompleted = true;

			if (entity.InternalState == State.Changed)
			{
				result = UpdateCore(conn, entity);
				// Zero rows reaching here means the re-read in UpdateCore found the row with a
				// matching timestamp; the update is treated as not done.
				if (result == 0)
					return false;
			}
			IEnumerable<IRelationDescriptor> relations =
				entity.CurrentEntityDescriptor.InternalRelations;
			foreach (IRelationDescriptor relation in relations.Where(r => !r.IsFreeExtension))
			{
				if (relation.IsSingleMultiplicity())
				{
					string propName = relation.PrincipalNavigationPropertyName;
					var dependentEntity = (BaseEntity)entity.GetPropertyValue(propName);
					if (dependentEntity != null)
					{
						// Single children follow the same special cases as InsertEntity, with
						// UpdateDependentEntity choosing the operation for other children.
						if (dependentEntity.CurrentEntityDescriptor.EntityName.Equals(StatoAttualeInfo.EntityRootName))
							entityCompleted = InsertOrUpdateStatoAttuale(entity, dependentEntity);
						else if (dependentEntity.CurrentEntityDescriptor.EntityName.Equals("PubblicazioneAttualeCO"))
							continue;
						else
							entityCompleted = UpdateDependentEntity(conn, dependentEntity);
						if (!entityCompleted)
							return false;
					}
				}
				else
				{
					// Collections must implement IEntityCollection so that removed items can be
					// found.
					var query = (IEntityCollection)entity.GetPropertyValue(relation.PrincipalNavigationPropertyName);
					foreach (BaseEntity dependentEntity in query)
					{
						entityCompleted = UpdateDependentEntity(conn, dependentEntity);
						if (!entityCompleted)
							return false;
					}
					// Items taken out of the collection are deleted after the remaining items are
					// updated.
					foreach (BaseEntity removedItem in query.RemovedItems)
					{
						entityCompleted = DeleteEntity(conn, removedItem);
						if (!entityCompleted)
							return false;
					}
				}
			}
			return entityCompleted;
		}

		private bool UpdateDependentEntity(DbConnection conn, BaseEntity entity)
		{
			// Chooses the write for a child from its InternalState. Unchanged still goes through
			// UpdateEntity so its own children are visited; any other state returns true without
			// doing anything.
			if (entity == null)
				throw new ArgumentNullException("UpdateDependentEntity: entity");

			bool entityCompleted = true;
			switch (entity.InternalState)
			{
				case State.Unchanged:
					entityCompleted = UpdateEntity(conn, entity);
					break;
				case State.New:
					entityCompleted = InsertEntity(conn, entity);
					break;
				case State.Changed:
					entityCompleted = UpdateEntity(conn, entity);
					break;
				case State.Deleted:
					entityCompleted = DeleteEntity(conn, entity);
					break;
			}
			return entityCompleted;
		}

		private bool InsertOrUpdateStatoAttuale(BaseEntity parent, BaseEntity statoAttuale)
		{
			// An Unchanged state entity needs no write. Otherwise the state transition is applied
			// through StatoManager, and on success the state entity is reloaded into the same
			// variable.
			if (statoAttuale.InternalState == State.Unchanged)
				return true;
			var sm = new StatoManager();
			object idStateKey = statoAttuale.GetPropertyValue("IdstatoCo4c");
			var stateKey = Convert.ToInt16(idStateKey);
			bool result = sm.SetFlussoStato(parent, stateKey, false);
			if (result)
				sm.ReloadStatoAttuale(parent, ref statoAttuale);
			return result;
		}

		private object ReadTimestamp(DbConnection conn, string tableName, IPropertyDescriptor timestampPropDescriptor, SearchGroup searchGroup)
		{
			// Reads one column by key; ExecuteScalar returns the first column of the first row, or
			// null if no row matches.
			using (var cmd = conn.CreateCommand())
			{
				cmd.CommandText = String.Format("SELECT {0} FROM {1} WHERE {2}",
					timestampPropDescriptor.PropertyDBMapDescriptor.FieldName, tableName,
					DalHelper.CreateWhereClause(searchGroup));
				DalHelper.AddParametersFromSearchGroup(cmd, searchGroup);
				return cmd.ExecuteScalar();
			}
		}

		private int UpdateCore(DbConnection conn,BaseEntity entity)
		{
			// Builds and runs a single-row UPDATE by key with an optional timestamp check, then
			// handles zero, one or more affected rows.
			if (entity == null)
				throw new ArgumentNullException("entity");
			if (conn == null)
				throw new ArgumentNullException("conn");
			if (entity.InternalState != State.Changed)
				throw new ArgumentException("UpdateCore->entità in stato non valido: " + entity.State);

			// verifica della validità della entità
			if (!entity.Validate())
				throw new ArgumentException("UpdateCore->Entità " + entity + "non valida.");
			IEntityDescriptor descriptor = entity.CurrentEntityDescriptor;

			IList<IPropertyDescriptor> dbmappedProperties =
				descriptor.Properties.Where(d => d.IsDBMapped).ToList();
			// All on an empty list is true, so this returns 1 exactly when the entity has no
			// DB-mapped properties, letting the caller continue.
			if (dbmappedProperties.All(x => !x.IsDBMapped))
				return 1;
			string tableName =
				dbmappedProperties.First(p => p.IsDBMapped).
					PropertyDBMapDescriptor.TableName;

			var keyProperties =
				descriptor.Properties.Where(d => d.IsKey && d.IsDBMapped).
					ToList();
			var searchGroup = DalHelper.CreateSearchGroup(entity, keyProperties);

			string whereClause = DalHelper.CreateWhereClause(searchGroup);

			// Key, database-key, pointer, timestamp and rowversion columns are never in the SET
			// list. Each entry is keyed as "Field = @Property", and null values are kept so
			// columns can be cleared.
			var dictionary = dbmappedProperties.Where(
				p => p.IsDBMapped && !p.IsKey && !p.PropertyDBMapDescriptor.IsDbKey && 
				p.PropertyDBMapDescriptor.FieldStoreType != FieldStoreType.Pointer &&
				!String.Equals("timestamp",p.PropertyDBMapDescriptor.DbTypeName) &&
				!String.Equals("rowversion",p.PropertyDBMapDescriptor.DbTypeName)).
				ToDictionary(
					p =>
					String.Format("{0} = @{1}", p.PropertyDBMapDescriptor.FieldName, p.PropertyName),
					p => entity.GetPropertyValue(p.PropertyName));

			// With nothing to set there is no statement to run, and 1 is returned as success.
			if (!dictionary.Any())
				return 1;

			var p_string = String.Join(", ", dictionary.Keys);

			var sqlbuilder = new StringBuilder();
			sqlbuilder.AppendFormat("UPDATE {0} SET {1} WHERE {2}", tableName, p_string, whereClause);

			conn.EnlistTransaction(Transaction.Current);

			var timestampPropDescriptor =
				descriptor.Properties.SingleOrDefault(
					p => p.ConcurencyStrategy == OptimisticConcurrencyStrategy.Timestamp);
			if (timestampPropDescriptor != null)
			{
				var timestampValue = entity.GetPropertyValue(timestampPropDescriptor.PropertyName);
				if (timestampValue != null)
				{
					// prendo il nome field di database dalla propery
					sqlbuilder.AppendFormat(" AND {0} = @{0}", timestampPropDescriptor.PropertyDBMapDescriptor.FieldName);
					dictionary.Add(String.Concat("@", timestampPropDescriptor.PropertyDBMapDescriptor.FieldName),
						timestampValue);
				}
			}

			int num_updates;
			using (var cmd = conn.CreateCommand())
			{
				cmd.CommandText = sqlbuilder.ToString();

				foreach (var prArg in dictionary.ToArray())
				{
					// imposto il nomeParametro = il campo della key del dictionary
					const char Separator = '@';
					string fieldKey = prArg.Key;
					// Takes the text from the last @, so "Descr = @Descrizione" gives
					// "@Descrizione" and the timestamp key "@TS" stays "@TS".
					var argname = fieldKey.Substring(fieldKey.LastIndexOf(Separator));

					var param = cmd.CreateParameter();
					param.ParameterName = argname;
					var value = prArg.Value;
					// Null values are sent as DBNull.Value.
					param.Value = value ?? DBNull.Value;
					// ho messo il valore in una variabile di appoggio per poter gestire il null come DB comanda
					cmd.Parameters.Add(param);
				}
				DalHelper.AddParametersFromSearchGroup(cmd, searchGroup);
				if (Logger.IsDebugEnabled())
					Logger.Debug("UpdateCore per l'entità {0} eseguita query :{1}", descriptor.EntityName,
								 cmd.CommandText);
				num_updates = cmd.ExecuteNonQuery();

				// A key that matches several rows is refused; the exception leaves the transaction
				// uncompleted.
				if (num_updates > 1)
				{
					throw new DalException(
						String.Format("This query: {0} should update only one row instad of {1}", cmd.CommandText,
									  num_updates));
				}
			}
			// Zero rows means either the row is gone or its timestamp changed, so the row is read
			// again by key to tell which.
			if (num_updates == 0) // verifico se così non aggiorna niente perchè non esiste più
			{
				var queryInfo = new QueryInfo(descriptor, searchGroup);

				var query = InternalQuery(queryInfo, conn);
				BaseEntity baseEntity = query.SingleOrDefault();

				if (baseEntity == null)
				{
					string failMsg = String.Format("L'entità {0} con chiave {1}, che si sta tentando di modificare, non esiste più.", 
						entity.CurrentEntityDescriptor.EntityName,
						((IEntityWithKey)entity).CurrentKey);
					throw new DalConcurrencyException(failMsg);
				}

				// If the stored timestamp differs from the entity's, another writer changed the
				// row; if it matches, the method goes on and returns 0.
				if (timestampPropDescriptor != null)
				{
					bool isSame =
						(entity.GetPropertyValue(timestampPropDescriptor.PropertyName) ==
						 baseEntity.GetPropertyValue(timestampPropDescriptor.PropertyName));
					if (!isSame)
					{
						string failMsg = String.Format("Aggiornamento fallito. L'entità {0} con chiave {1} è stata modificata da un altro utente.", 
							entity.CurrentEntityDescriptor.EntityName,
							((IEntityWithKey)entity).CurrentKey);
						throw new DalConcurrencyException(failMsg);
					}
				}
				else
				{
					//fallito ma per motivo imprecisato
					throw new DalException("Aggiornamento fallito. Causa sconosciuta.");
				}
			}
			else if (timestampPropDescriptor != null)
			{
				// After a successful update the new timestamp is read back so a later write checks
				// against the current value.
				object timestampValue = ReadTimestamp(conn, tableName, timestampPropDescriptor, searchGroup);
				entity.SetPropertyValue(timestampPropDescriptor.PropertyName, timestampValue);
			}


			return num_updates;
		}
		#endregion

		#region DalDelete Members

		/// <summary>
		/// Cancellazione fisica dell'entità <paramref name="item">item</paramref>
		/// e dell'intero grafo cui compartecipa.
		/// </summary>
		/// <param name="item">
		/// L'entità da cancellare.
		/// </param>
		protected override bool DeleteImplementation(TEntity item)
		{
			// A New entity has no row to delete. The whole graph is deleted in one transaction
			// scope, and a false result returns before Complete.
			if (item.State == State.New)
				throw new ArgumentException("DeleteImplementation-> entità in stato non valido: " + item.State);
			bool result;

			var session = ServerSession.Current;
			var connProvider = session.ConnectionProvider;
			using (var scope = GetTransactionScope())
			{
				using (var conWrapper = connProvider.Wrap())
				{
					DbConnection conn = conWrapper.Connection;
					result = DeleteEntity(conn, item);
					if (!result)
						return false;
					scope.Complete();
				}
			}
			return result;
		}

		private bool DeleteEntity(DbConnection conn, BaseEntity item)
		{
			if (conn == null) 
				throw new ArgumentNullException("conn");
			if (item == null) 
				throw new ArgumentNullException("item");
			// Deletes children before their parent, so dependent rows are gone before the row they
			// point to.
			if (item.State == State.New)
				throw new ArgumentException("DeleteEntity-> entità in stato non valido: " + item.State,"item");

			bool result = false;

			result = DeleteInternalRelations(conn, item);
			if (!result)
				return false;

			result = DeleteCore(conn, item);
			if (!result)
				return false;

			// Only a root entity marks its whole graph Deleted once every row has been removed.
			if (item.IsRootEntity)
				SetAllEntitiesState(State.Deleted, item, RootEntityDescriptor);
			return result;
		}

		/// <summary>
		/// Esegue l'eliminazione fisica di <paramref name="entity">entity</paramref>
		/// postulando l'integrità dei riferimenti al momento della cancellazione.
		/// </summary>
		/// <param name="entity">
		/// L'entità da cancellare.
		/// </param>
		/// <returns>
		/// true se l'operazione di cancellazione ha coinvolto esattamente una riga.
		/// </returns>
		private bool DeleteCore(DbConnection conn, BaseEntity entity)
		{
			// Builds and runs a DELETE by the DB-mapped key properties, adding the timestamp check
			// when a value is present.
			if (entity == null)
				throw new ArgumentNullException("entity");
			if (conn == null)
				throw new ArgumentNullException("conn");
			if (entity.State == State.New)
				throw new ArgumentException("DeleteImplementation-> entità in stato non valido: " + entity.State);

			IEntityDescriptor descriptor = entity.CurrentEntityDescriptor;

			IList<IPropertyDescriptor> dbmappedProperties = descriptor.Properties.Where(d => d.IsDBMapped).ToList();
			string tableName =
				dbmappedProperties.First().PropertyDBMapDescriptor.TableName;

			// Only properties that are both DB-mapped and key form the WHERE clause.
			IList<IPropertyDescriptor> k =
				dbmappedProperties.Where(d => d.IsKey).ToList();
			SearchGroup searchGroup =
				DalHelper.CreateSearchGroup(entity, k.ToList());

			string whereClause = DalHelper.CreateWhereClause(searchGroup);

			var builder = new StringBuilder(String.Format("DELETE FROM {0} WHERE {1}", tableName, whereClause));

			conn.EnlistTransaction(Transaction.Current);

			var timestampPropDescriptor =
				descriptor.Properties.SingleOrDefault(
					p => p.ConcurencyStrategy == OptimisticConcurrencyStrategy.Timestamp);
			if (timestampPropDescriptor != null)
			{
				// prendo il valore del campo key #timestamp
				var timestampValue = entity.GetPropertyValue(timestampPropDescriptor.PropertyName);// le chiavi nell'entity sono wrappate dalla shared, quindi le leggo da li

				// si appende il timestamp al where del delete, ma se non c'è valore key, ignora la cosa
				if (timestampValue != null)
				{
					// appendo al delete
					builder.AppendFormat(" AND {0} = @{0}", timestampPropDescriptor.PropertyDBMapDescriptor.FieldName);
				}
			}

			int numRows;
			using (var cmd = conn.CreateCommand())
			{
				cmd.CommandText = builder.ToString();
				DalHelper.AddParametersFromSearchGroup(cmd, searchGroup);

				if (timestampPropDescriptor != null)
				{
					var param = cmd.CreateParameter();
					param.ParameterName = String.Concat("@", timestampPropDescriptor.PropertyDBMapDescriptor.FieldName);
					// The parameter is added only when the timestamp value exists, matching the
					// condition under which the WHERE clause was extended.
					var timestampValue = entity.GetPropertyValue(timestampPropDescriptor.PropertyName);
					// se il valore del timestamp (il valore della key, ma la chiave è timestamp) esiste
					if (timestampValue != null)
					{
						param.Value = timestampValue;
						// lo si appende a CmdParams
						cmd.Parameters.Add(param);
					}
				}

				if (Logger.IsDebugEnabled())
					Logger.Debug("DeleteCore per l'entità {0} eseguita query :{1}", descriptor.EntityName,
								 cmd.CommandText);
				numRows = cmd.ExecuteNonQuery();
			}
			// Any delete of zero rows ends in an exception: the row is gone, its timestamp
			// changed, or the cause is unknown.
			if (numRows == 0) // potrebbe non avere eliminato nulla per problemi di concorrenza
			{
				var queryInfo = new QueryInfo(descriptor, searchGroup);
				BaseEntity query = InternalQuery(queryInfo, conn).SingleOrDefault();

				if (query == null)
				{
					//se la query restituisce null sono al primo livello in cui è stato possibile trovare una incoerenza
					string excMessage = String.Format("L'entità {0} con chiave {1}, che si sta tentando di cancellare, non esiste più.", entity.CurrentEntityDescriptor.EntityName,
												((IEntityWithKey)entity).CurrentKey);
					throw new DalConcurrencyException(excMessage);
				}
				

				if (timestampPropDescriptor != null)
				{
					bool isSame =
						(entity.GetPropertyValue(timestampPropDescriptor.PropertyName) ==
						 query.GetPropertyValue(timestampPropDescriptor.PropertyName));
					if (!isSame)
					{
						string excMessage = String.Format("Cancellazione fallita. L'entità {0} con chiave {1} è stata modificata da un altro utente.", entity.CurrentEntityDescriptor.EntityName,
													((IEntityWithKey)entity).CurrentKey);
						throw new DalConcurrencyException(excMessage);
					}
				}
				throw new DalException("Cancellazione fallita. Causa sconosciuta.");
			}
			// More than one deleted row returns false, and the caller then leaves the transaction
			// uncompleted.
			return numRows == 1;
		}

		private bool DeleteInternalRelations(DbConnection conn, BaseEntity item)
		{
			// Visits every relation that is not a free extension, with single and collection
			// children deleted recursively through DeleteEntity, and stops at the first failure.
			bool entityCompleted = true;
			IEnumerable<IRelationDescriptor> relations = item.CurrentEntityDescriptor.InternalRelations;
			foreach (
				IRelationDescriptor relation in
					relations.Where(r => !r.IsFreeExtension))
			{
				string propName;
				if (relation.IsSingleMultiplicity())
				{
					propName = relation.PrincipalNavigationPropertyName;
					var principalEntity = (BaseEntity)item.GetPropertyValue(propName);
					if (principalEntity != null)
						entityCompleted = DeleteEntity(conn, principalEntity);
					else
						entityCompleted = true;
					if (!entityCompleted)
						return false;
				}
				else
				{
					var dependentEntities =
						(IEnumerable<BaseEntity>)
						item.GetPropertyValue(
							relation.PrincipalNavigationPropertyName);
					// The collection is assumed to be non-null here; each child is removed with
					// its own subgraph.
					foreach (var dependentEntity in dependentEntities)
					{
						entityCompleted = DeleteEntity(conn, dependentEntity);
						if (!entityCompleted)
							return false;
					}
				}
			}
			return entityCompleted;
		}
		#endregion
	}
}
