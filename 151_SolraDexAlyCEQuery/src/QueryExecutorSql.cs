namespace SolraDex.AlyCE.Query
{
	using System;
	using System.Data;
	using System.Data.Common;
	using System.Data.SqlClient;
	using System.Globalization;
	using System.Linq;
	using System.Text;
	using System.Collections.Generic;
	using System.Collections;

	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.Common.Authentication;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.MetaData.Descriptors;
	using SolraDex.AlyCE.Protocol;
	using SolraDex.AlyCE.Utilities;

	/// <summary>
	/// Classe per l'esecuzione di query di tipo SQL
	/// </summary>
	public class QueryExecutorSql : QueryExecutor
	{
		/// <summary>
		/// SQL Server version, read from the DB on first use and then cached
		/// </summary>
		private static int? _sqlVersion;
		
		#region constructors
		
		/// <summary>
		/// Initializes a new instance of the <see cref="QueryExecutorSql"/> class.
		/// </summary>
		/// <param name="qdParamsGenerator">Oggetto di generazione dei parametriss</param>
		
		public QueryExecutorSql(IQueryDescriptorParamsGenerator qdParamsGenerator)
			: base(qdParamsGenerator)
		{
		}

		#endregion

		#region private methods


		/// <summary>
		/// Crea il SQL dalla descrizione della query
		/// </summary>
		/// <param name="query">query di tipo QueryDescriptor per eseguire la query</param>
		/// <param name="parametersValue">hashtable di oggetti[nome, valori][nome, lista di value] del parametro</param>
		/// <param name="onlyCount">parametro indicate che si ha la voglia di sapere solo il numero di righe(=true)</param>
		/// <param name="sql">stringa tramite out che genera la query in SQL</param>
		/// <param name="paramsQuerySql">parametri per la query</param>
		private void Build(QueryDescriptor query, QueryDescriptorParams parametersValue, out string sql, out QuerySqlParamsValues paramsQuerySql, bool onlyCount)
		{
			sql = this.BuildSql(query, parametersValue, onlyCount, out paramsQuerySql);
		}

		/// <summary>
		/// Connect to DB and executes a querySQL for select the SQL version, then close the connection.
		/// </summary>
		/// <returns>Sql Serve rVersion as integer. E.g for MS SQL Server 2012 -> 11</returns>
		private static int GetSqlServerVersion()
		{
			using (IWrappedConnectionProvider wCnn = ((ISession)ServerSession.Current).ConnectionProvider.Wrap())
			{
				IDbConnection conn = wCnn.Connection;
				IDbCommand comm = conn.CreateCommand();
				// Takes the first two characters of the product version, for example "13.0.5026.0"
				// becomes "13", which is the major version compared with 12 below.
				comm.CommandText = "SELECT LEFT(CAST(serverproperty('productversion') AS varchar), 2)";
				comm.CommandType = CommandType.Text;
				if (conn.State != ConnectionState.Open)
				{
					conn.Open();
				}
				return Convert.ToInt32(Convert.ToString(comm.ExecuteScalar()));
			}
		}

		/// <summary>
		/// Gets the sql version, querying the DB instance the first time it is requested
		/// </summary>
		/// <value>The sql version.</value>
		private static int SqlVersion
		{
			get
			{
				// The value is static, so it is read once per process from whatever connection the
				// first caller's session uses. Every later query reuses it.
				if (!_sqlVersion.HasValue)
				{
					_sqlVersion = GetSqlServerVersion();
				}
				return _sqlVersion.Value;
			}
		}

		#endregion
		#region methods

		/// <summary>
		/// Crea il SQL dalla descrizione della query
		/// </summary>
		/// <param name="query">query di tipo QueryDescriptor per eseguire la query</param>
		/// <param name="parameters">hashtable di oggetti[nome, valori][nome, lista di value] del parametro</param>
		/// <param name="onlyCount">parametro indicate che si ha la voglia di sapere solo il numero di righe(=true)</param>
		/// <param name="parametersList">hashtable di oggetti[nome, lista di valori] del parametro</param>
		/// <returns>stringa di query SQL</returns>
		public override string BuildSql(QueryDescriptor query, QueryDescriptorParams parameters, bool onlyCount, out QuerySqlParamsValues parametersList)
		{
			if (query == null)
			{
				throw new ArgumentNullException("query");
			}

			parametersList = new QuerySqlParamsValues();

			StringBuilder sql;

			if (query.IsCustomQuery)
			{

				var customSql = ((IQueryDescriptorCustom) query).SqlSelect;
				// A custom query without select text cannot be wrapped, so null and empty are
				// rejected.
				if (customSql == null || customSql.Length == 0)
					throw new ArgumentException("QueryDescriptor IsCustomQuery senza SQL");

				sql = new StringBuilder();
				// The custom SQL becomes a derived table named with the root alias, so the
				// generated WHERE can refer to columns as [rootAlias].[column] whatever the custom
				// text contains.
				sql.AppendFormat("SELECT {0} * FROM (", query.Distinct ? "DISTINCT" : string.Empty);
				sql.Append(customSql);
				var where = GetWhere(query, parameters, parametersList);
				sql.Append(string.Format(" ) AS {0} {1}", query.Root.Alias, where));
				if (onlyCount)
				{
					// The count wraps the whole filtered select, DISTINCT included, so it counts
					// the rows the caller would receive.
					sql.Insert(0, "SELECT COUNT(1) FROM (");
					sql.Append(" ) AS tabpercontare");
				}
			}
			else
			{
				sql = this.BuildInternal(query, parameters, onlyCount, parametersList);
			}

			// se viene inserita l'istruzione with (relazione obbligatoria) la aggiungo alla query
			if (onlyCount)
			{
				// The WITH is prepended only after any COUNT wrapping, so that it stays the first
				// token of the statement. A common table expression must open the statement, and
				// an inner WITH would be invalid.
				SetRootTable(query, sql);
				var resCount = sql.ToString();
				if (Logger.IsDebugEnabled())
					Logger.Debug("QueryExecutorSql.BuildSql: OnlyCount = 'True', CustomSqlQuery = '{0}'", resCount);

				return resCount;
			}
			
			if (query.PageSize > 0)
			{
				string paginatedSql;
				// Both paging forms need an ORDER BY, so returnAlways forces one and throws if
				// none can be built. Sorting uses the [alias] names, because the ordering is
				// applied to the select list or to the derived table whose columns carry those
				// aliases.
				var orders = GetOrders(query, true, true);
				// Paging has two paths chosen by the cached server major version. From version 12
				// on, OFFSET/FETCH is appended straight after the ORDER BY. PageNumber is
				// zero-based: PageSize 20 and PageNumber 2 skip 40 rows and fetch the next 20.
				if (SqlVersion >= 12)
				{
					// With offset / fetch CTE is not needed
					int firstNumberOfTheInterval = query.PageSize * query.PageNumber;
					int lastNumberOfTheInterval = query.PageSize;

					paginatedSql = string.Format("{0} {1} OFFSET {2} ROWS FETCH NEXT {3} ROWS ONLY", sql, orders, firstNumberOfTheInterval, lastNumberOfTheInterval);
				}
				else
				{
					//cte è necessario perché devo applicare una restrizione su un insieme di records filtrati (pag---, pag+++). 

					int lastNumberOfTheInterval = query.PageSize*(query.PageNumber + 1);
					// Older servers number the rows with ROW_NUMBER over a derived table and keep
					// an inclusive 1-based range. PageSize 20 and PageNumber 2 give BETWEEN 41 AND
					// 60, the same rows as OFFSET 40 FETCH 20.
					int firstNumberOfTheInterval = query.PageSize *query.PageNumber + 1;
					string rowNumColName = this.RowNumberAlias(query);

					string rowNumCol = string.Format("ROW_NUMBER() OVER ( {0} ) AS [{1}]", orders, rowNumColName);

					paginatedSql = string.Format("SELECT * FROM (SELECT *, {6} FROM ({0}) [{1}]) [{5}] WHERE [{5}].[{2}] BETWEEN {3} AND {4}",
					                             sql, "tableAlias", rowNumColName, firstNumberOfTheInterval, lastNumberOfTheInterval, "tableAlias2", rowNumCol);

					// The ROW_NUMBER filter does not fix the order of the returned rows, so the
					// sort is appended again to the outer statement.
					var condition = GetOrders(query, true, false);
					if (condition.Length > 0)
					{
						paginatedSql += condition.ToString();
					}
				}
				sql = new StringBuilder(paginatedSql);
			}
			else
			{
				var condition = GetOrders(query, !query.IsCustomQuery, false);
				if (condition.Length > 0) 
				{
					sql.Append(condition); // crea solo order by
				}
			}

			// se viene inserita l'dell'istruzione with (relazione obbligatoria) la aggiungo alla query
			SetRootTable(query, sql);

			// The WITH is prepended last for the same reason: the paging wrappers above would
			// otherwise bury it inside a derived table.
			var res = sql.ToString();
			if (Logger.IsDebugEnabled())
				Logger.Debug("QueryExecutorSql.BuildSql: OnlyCount = 'False', PageSize = '{0}', SQL = '{1}'", query.PageSize, res);

			return res;
		}

		/// <summary>
		/// Builds the internal.
		/// </summary>
		/// <param name="query">The query.</param>
		/// <param name="parameters">The parameters.</param>
		/// <param name="onlyCount">if set to <c>true</c> [only count].</param>
		/// <param name="paramsQuerySql">parametri per la query</param>
		/// <returns>SQL as <see cref="StringBuilder" /></returns>
		private StringBuilder BuildInternal(QueryDescriptor query, QueryDescriptorParams parameters, bool onlyCount, QuerySqlParamsValues paramsQuerySql)
		{
			bool first = false;

			StringBuilder sql = new StringBuilder();
			//1. SELECT
			if (onlyCount && !query.Distinct)
			{
				// (utilizziamo COUNT(0) perchè conta più velocemente di COUNT(*)

				sql.Append("SELECT COUNT(0) ");
			}
			else
			{
				// verifico che tutti i campi da selezionare supportino l'opzione DISTINCT, altrimenti sollevo un eccezione
				sql.Append("SELECT ");
				if (query.Distinct)
				{
					// Every selected column must allow DISTINCT. The first one that does not is
					// named in the exception.
					if (query.SelectList.Any(n => !n.Node.PropertyDescriptor.IsDistinctAllowed))
					{
						var field = query.SelectList.First(n => !n.Node.PropertyDescriptor.IsDistinctAllowed);
						throw new ArgumentException(string.Format("Non è possibile utilizzare la clausola DISTINCT perchè è stato selezionato il campo {0}", field));
					}

					sql.Append("DISTINCT ");
				}

				foreach (QueryDescriptorSelectElement element in query.SelectList)
				{
					// The flag turns true after the first column, so separators go only between
					// columns.
					if (first)
					{
						sql.Append(", ");
					}
					first = true;

					// RTRIM is applied per column, driven by the property metadata. The alias
					// stays the same, so readers and ORDER BY by alias are unaffected.
					if (element.Node.PropertyDescriptor.IsRTrimmed)
					{
						sql.Append(string.Format("RTRIM({0}) AS [{1}]", element.Node.ColumnDbNameWithTableDbName, element.Alias));
					}
					else
					{
						sql.Append(string.Format("{0} AS [{1}]", element.Node.ColumnDbNameWithTableDbName, element.Alias));
					}
				}
			}

			//2. FROM
			this.SetFrom(query, sql, paramsQuerySql);

			//3. WHERE
			sql.Append(this.GetWhere(query, parameters, paramsQuerySql));

			// se onlyCount e distinct → Per il counter DISTINCT
			if (onlyCount && query.Distinct)
			{
				// The distinct select becomes a derived table so that COUNT(0) counts distinct
				// rows, not joined rows.
				sql.Insert(0, "SELECT COUNT(0) FROM (");
				sql.Append(" ) AS tabpercontare");
			}

			return sql;
		}

		/// <summary>
		/// Sets the WITH as AS (&lt;root table db name&gt;)
		/// </summary>
		/// <param name="query">The query.</param>
		/// <param name="sql">The sql.</param>
		private static void SetRootTable(QueryDescriptor query, StringBuilder sql)
		{
			// RootSqlTable, when present, is SQL text that defines the root as a common table
			// expression named with the root alias.
			var rootTable = ((IQueryDescriptorCustom) query).RootSqlTable;
			if (!string.IsNullOrWhiteSpace(rootTable))
			{
				var withRootTable = string.Format(" WITH {0} AS ({1}) ", query.Root.Alias, rootTable);
				sql.Insert(0, withRootTable);
			}
		}

		/// <summary>
		/// Gets the where.
		/// </summary>
		/// <param name="query">The query.</param>
		/// <param name="parameters">The params.</param>
		/// <param name="paramsQuerySql">parametri per la query</param>
		/// <returns>where clause as <see cref="StringBuilder" /></returns>
		private StringBuilder GetWhere(QueryDescriptor query, QueryDescriptorParams parameters, QuerySqlParamsValues paramsQuerySql)
		{
			var condition = new StringBuilder();
			// A clause root with no children produces no WHERE at all. The returned builder is
			// then empty.
			if ((query.ClauseRoot != null) && query.ClauseRoot.Children.Any())
			{
				condition.Append(" WHERE ");
				var sqlWhere = this.GetClauseToSql(query, parameters, paramsQuerySql, query.ClauseRoot);
				condition.Append(sqlWhere);
			}

			return condition;
		}

		/// <summary>
		/// Rows the number alias.
		/// </summary>
		/// <param name="query">The query.</param>
		/// <returns>alias as <see cref="string" /></returns>
		private string RowNumberAlias(QueryDescriptor query)
		{
			return "RowNumColumn";
		}

		/// <summary>
		/// Gets the orders.
		/// </summary>
		/// <param name="query">The query.</param>
		/// <param name="useAlias">if set to <c>true</c> [use alias].</param>
		/// <param name="returnAlways">if set to <c>true</c> [return always].</param>
		/// <returns>orders as <see cref="StringBuilder" /></returns>
		private static StringBuilder GetOrders(QueryDescriptor query, bool useAlias, bool returnAlways)
		{
			var sortedNodes = query.SortedNodes.ToList();

			// Paging with no requested sort falls back to the first key column, then to the first
			// selected column. An empty select list leaves no order, and the check below throws.
			if (sortedNodes.Any() == false && query.PageSize > 0 && returnAlways)
			{
				// Prendo una chiave e altrimenti il primo campo selezionato
				var element = query.SelectList.FirstOrDefault(n => n.Node.IsKey) ?? query.SelectList.FirstOrDefault();
				if (element != null)
				{
					sortedNodes.Add(element);
				}
			}

			var orders = new StringBuilder();
			if (sortedNodes.Any())
			{
				var first = false;

				orders.Append(" ORDER BY ");

				foreach (QueryDescriptorSelectElement element in sortedNodes)
				{
					if (first)
					{
						orders.Append(", ");
					}

					first = true;

					// Anything other than Desc is written as ASC.
					string orderDirective = element.OrderType == OrderTypes.Desc ? " DESC" : " ASC"; // By default, SQL Server sorts results from the query in ascending order, as if the directive ASC was specified.

					string field = useAlias ? string.Format("[{0}]", element.Alias) : element.Node.ColumnDbNameWithTableDbName;

					orders.Append(string.Format("{0} {1}", field, orderDirective));
				}
			}

			// Reached only when paging was asked for and no column could be ordered.
			if (orders.Length == 0 & returnAlways)
			{
				throw new ArgumentException("Impossibile applicare la paginazione senza colonne ordinate");
			}

			return orders;
		}

		/// <summary>
		/// SETS from.
		/// </summary>
		/// <param name="query">The query.</param>
		/// <param name="sql">The SQL.</param>
		/// <param name="paramsQuerySql">parametri per la query</param>
		private void SetFrom(QueryDescriptor query, StringBuilder sql, QuerySqlParamsValues paramsQuerySql)
		{
			if (string.IsNullOrWhiteSpace(((IQueryDescriptorCustom) query).RootSqlTable))
			{
				sql.Append(string.Format(" FROM [{0}] AS [{1}]", query.Root.TableDbName, query.Root.Alias));
			}
			else
			{
				// When a root CTE exists, FROM must name the CTE alias instead of the physical
				// table. This must match the WITH that SetRootTable prepends.
				sql.Append(string.Format(" FROM [{0}]", query.Root.Alias));
			}

			var queryNode = query.Root.Childs;
			this.SetJoin(query, sql, queryNode, paramsQuerySql);
		}

		/// <summary>
		/// SETS join.
		/// </summary>
		/// <param name="query">The query.</param>
		/// <param name="sql">The SQL.</param>
		/// <param name="relations">The relations.</param>
		/// <param name="paramsQuerySql">parametri per la query</param>
		/// <exception cref="Exception">Se impossibile trovare la relazione tra i nodi</exception>
		private void SetJoin(QueryDescriptor query, StringBuilder sql, IEnumerable<QueryDescriptorNode> relations, QuerySqlParamsValues paramsQuerySql)
		{
			// Self nodes never produce a join. Only nodes that have children are joined; the
			// recursion at the end of each case then handles deeper levels.
			foreach (var node in relations.Where(node => node.Type != QueryDescriptorNodeType.Self))
			{
				if (node.Childs.Any())
				{
					switch (node.Type)
					{
						case QueryDescriptorNodeType.Owner:
						case QueryDescriptorNodeType.Collection:
							sql.Append(string.Format(" LEFT OUTER JOIN [{0}] AS [{1}] ", node.TableDbName, node.Alias));
							string nodeProperty = node.PropertyName;
							var rootTypeDescriptor = node.Parent.EntityDescriptor;
							IEnumerable<IRelationDescriptor> relationEdmCollection;
							// A Collection node looks in the parent's external relations and an
							// Owner node in its internal ones. Exactly one relation must match the
							// navigation property: zero or several throw.
							if (node.Type == QueryDescriptorNodeType.Collection)
							{
								relationEdmCollection = rootTypeDescriptor.ExternalRelations;
							}
							else
							{
								relationEdmCollection = rootTypeDescriptor.InternalRelations;
							}

							relationEdmCollection = relationEdmCollection.Where(r => r.PrincipalNavigationPropertyName == nodeProperty);
							var typedRelations = relationEdmCollection as IList<IRelationDescriptor> ?? relationEdmCollection.ToList();

							int count = typedRelations.Count();
							if (count != 1)
							{
								if (typedRelations.Any() == false)
								{
									throw new Exception("Query tra due entità NON relazionate");
								}
								else
								{
									throw new Exception(string.Format("Query tra due entità con più relazioni: {0}", count));
								}
							}

							IRelationDescriptor relationEdm = typedRelations.Single();

							var joinClauses = new List<string>();
							int ind = 0;
							// Principal and dependent properties are paired by position. Index ind
							// must advance even when a dependent column is skipped, or the pairs
							// would shift.
							foreach (IPropertyDescriptor principalProperty in relationEdm.PrincipalAssociationProperties)
							{
								string joinValues;
								if (!principalProperty.IsDBMapped)
								{
									// A principal property that is not mapped to the database has
									// no column, so its side of the join comes from a value. That
									// is either the parent's ValueForNotMappedNode, passed as a
									// parameter, or a default from the domain info. Char compares
									// with an empty string, and CharLength uses DefaultValue or IS
									// NULL. Other types throw.
									if (node.Parent.ValueForNotMappedNode == null)
									{
										if (principalProperty.PropertyDomainInfo == null)
											throw new ArgumentException("relazione con proprietà non mappata senza informazioni di dominio e senza valore specificato.");

										var type = principalProperty.PropertyDomainInfo.GEType;
										if (type == FormatTypeEnum.Char)
										{
											joinValues = "= ''";
										}
										else if (type == FormatTypeEnum.CharLength)
										{
											if (string.IsNullOrEmpty(principalProperty.DefaultValue))
												joinValues = "IS NULL";
											else
												joinValues = string.Format("= '{0}'", principalProperty.DefaultValue);
										}
										else
										{
											throw new ArgumentNullException("node", "Relazione con proprietà non mappata. Valore obbligatorio");
										}
									}
									else
									{
										var parameter = node.Parent.ValueForNotMappedNode;
										var paramSqlName = GetSqlParam(parameter.Id);
										paramsQuerySql.Add(parameter.Id, QueryParamGenerator.GetParameterValue(query, parameter));
										joinValues = string.Format("= {0}", paramSqlName);
									}
								}
								else
								{
									var mapDescriptor = principalProperty.PropertyDBMapDescriptor;
									joinValues = string.Format("= [{0}].[{1}]", node.Parent.Alias, mapDescriptor.FieldName);
								}

								var dependentProperty = relationEdm.DependentAssociationProperties[ind];

								// A dependent property that is not mapped adds no condition for
								// this pair.
								if (dependentProperty.IsDBMapped)
								{
									var mapDescriptorDepend = dependentProperty.PropertyDBMapDescriptor;
									joinClauses.Add(string.Format("[{0}].[{1}] {2}", node.Alias, mapDescriptorDepend.FieldName, joinValues));
								}

								ind++;
							}

							// Custom relation conditions are ANDed after the key conditions in the
							// same ON clause.
							if (node.CustomRelation != null)
							{
								// aggiunge le condizioni della relazione custom.
								var cond = GetConditionForJoin(query, paramsQuerySql, node);
								joinClauses.AddRange(cond);
							}

							sql.Append(" ON ( ");
							sql.Append(string.Join(" AND ", joinClauses));
							sql.Append(" )");

							//Only for better readability
							var subRelations = node.Childs;
							this.SetJoin(query, sql, subRelations, paramsQuerySql);

							break;

						case QueryDescriptorNodeType.CollectionClosure:
							sql.Append(string.Format(" LEFT OUTER JOIN [{0}] AS [{1}]", node.TableDbName, node.Alias));

							var condition = GetConditionForJoin(query, paramsQuerySql, node);
							// A closure join has no relation metadata, so without at least one
							// custom condition the ON clause would be empty.
							if (condition.Any() == false)
							{
								throw new ArgumentException("inserire almeno una condizione");
							}

							sql.Append(" ON ( ");
							sql.Append(string.Join(" AND ", condition));
							sql.Append(" )");

							//Only for better readability
							var subRelations2 = node.Childs;
							this.SetJoin(query, sql, subRelations2, paramsQuerySql);

							break;

						case QueryDescriptorNodeType.Extended:
							// Extended attributes can hang only off a non-extended entity.
							if (node.Parent.Type == QueryDescriptorNodeType.Extended)
							{
								throw new NotImplementedException("Relazione da AttributiEstesi a AttributiEstesi non supportata!");
							}

							string parentAlias = node.Parent.Alias;
							string alias = node.Alias;
							string entityTableNameWithoutPostfix = node.Parent.TableDbName;
							// The entity prefix is the parent table name up to the first
							// underscore. For example "ABC_ORDERS" gives "ABC", and the join uses
							// [parent].[ABC_GUID]. A name without an underscore makes Remove
							// throw.
							entityTableNameWithoutPostfix = entityTableNameWithoutPostfix.Remove(entityTableNameWithoutPostfix.IndexOf('_'));
							const string extendedTable = "CO5L_ATTRIBUTIDEN";

							// "X_GUID" riconducibile a qualsiasi XXX_GUID, dove "XXX" è il prefisso che identifica la tabella
							sql.Append(string.Format(" LEFT OUTER JOIN [{0}] AS [{1}] ON ( [{1}].[CO5L_GUID] = [{2}].[{3}_GUID])",
								extendedTable, alias, parentAlias, entityTableNameWithoutPostfix));

							break;
					}
				}
			}
		}

		/// <summary>
		/// Gets the conditions for the join.
		/// </summary>
		/// <param name="query">The query.</param>
		/// <param name="paramsQuerySql">parametri per la query</param>
		/// <param name="node">node</param>
		/// <returns></returns>
		private List<string> GetConditionForJoin(QueryDescriptor query, QuerySqlParamsValues paramsQuerySql, QueryDescriptorNode node)
		{
			List<string> conditions = new List<string>();

			foreach (var joinProperty in node.CustomRelation)
			{
				string left;
				switch (joinProperty.ParentType)
				{
					case QueryDescriptorElementTypes.Field:
						left = string.Format("[{0}].[{1}]", node.Parent.Alias, joinProperty.ParentProperty);
						break;

					case QueryDescriptorElementTypes.Constant:
						// A Constant side is written into the SQL text. Strings are quoted; other
						// values use their default string form.
						if (joinProperty.ParentProperty is string)
							left = string.Format("'{0}'", joinProperty.ParentProperty);
						else
							left = string.Format("{0}", joinProperty.ParentProperty);
						break;

					case QueryDescriptorElementTypes.Parameter:
						// A Parameter side may hold the descriptor itself or a key into
						// query.Parameters. Its value is registered under its Id.
						var parparent = joinProperty.ParentProperty as IQueryDescriptorParameter;
						if (parparent == null)
							parparent = query.Parameters[joinProperty.ParentProperty];
						left = string.Format("{0}", GetSqlParam(parparent.Id));
						object valParparent = QueryParamGenerator.GetParameterValue(query, parparent);
						paramsQuerySql.Add(parparent.Id, valParparent);
						break;

					default:
						throw new ArgumentOutOfRangeException();
				}

				string right;
				switch (joinProperty.ChildType)
				{
					case QueryDescriptorElementTypes.Field:
						right = string.Format("[{0}].[{1}]", node.Alias, joinProperty.ChildProperty);
						break;

					case QueryDescriptorElementTypes.Constant:
						if (joinProperty.ChildProperty is string)
							right = string.Format("'{0}'", joinProperty.ChildProperty);
						else
							right = string.Format("{0}", joinProperty.ChildProperty);
						break;

					case QueryDescriptorElementTypes.Parameter:
						var parchild = joinProperty.ChildProperty as IQueryDescriptorParameter;
						if (parchild == null)
							parchild = query.Parameters[joinProperty.ChildProperty];
						right = string.Format("{0}", GetSqlParam(parchild.Id));
						object valParchild = QueryParamGenerator.GetParameterValue(query, parchild);
						paramsQuerySql.Add(parchild.Id, valParchild);
						break;

					default:
						throw new ArgumentOutOfRangeException();
				}

				// If one side is empty, that side alone becomes the condition. If both are empty,
				// nothing is added.
				if (!string.IsNullOrEmpty(left) && !string.IsNullOrEmpty(right))
					conditions.Add(string.Format("{0} = {1}", left, right));
				else if (!string.IsNullOrEmpty(left))
					conditions.Add(string.Format("{0}", left));
				else if (!string.IsNullOrEmpty(right))
					conditions.Add(string.Format("{0}", right));
			}
			return conditions;
		}

		/// <summary>
		/// Gets the clause to SQL.
		/// </summary>
		/// <param name="query">The query.</param>
		/// <param name="parametersValue">The parameters value.</param>
		/// <param name="parameters">paramsQuerySql list</param>
		/// <param name="clause">The clause.</param>
		/// <returns>SQL as string</returns>
		/// <exception cref="System.ArgumentException">Se il nodo non è di tipo <see cref="QueryDescriptorClauseGroup" />nè <see cref="QueryDescriptorClauseElement" /></exception>
		private string GetClauseToSql(QueryDescriptor query, QueryDescriptorParams parametersValue, QuerySqlParamsValues parameters, IQueryDescriptorClause clause)
		{
			QueryDescriptorClauseGroup clauseGroup = clause as QueryDescriptorClauseGroup;
			if (clauseGroup != null)
			{
				return this.GetClauseGroupToSql(query, parametersValue, parameters, clauseGroup);
			}

			var clauseElement = (QueryDescriptorClauseElement) clause;
			if (clauseElement == null)
			{
				throw new ArgumentException("node");
			}

			return this.GetClauseNodeToSql(query, parametersValue, parameters, clauseElement);
		}

		/// <summary>
		/// Gets the clause node to SQL.
		/// </summary>
		/// <param name="query">The query.</param>
		/// <param name="parametersValue">The parameters value.</param>
		/// <param name="parametersQuerySql">Inherit paramsQuerySql list</param>
		/// <param name="node">The node.</param>
		/// <returns>SQL as string</returns>
		/// <exception cref="System.ArgumentException"> Unknown element ClauseType' or 'CompareOpertors Unknown</exception>
		private string GetClauseNodeToSql(QueryDescriptor query, QueryDescriptorParams parametersValue, QuerySqlParamsValues parametersQuerySql, QueryDescriptorClauseElement node)
		{
			var sql = new StringBuilder();

			switch (node.ClauseType)
			{
				case QueryDescriptorElementTypes.Field:
					// Comparing two fields puts the wildcards around the right-hand column with
					// CONCAT, mirroring CreateParamsValue for parameters.
					var rigthField = CreateFieldValue(node.CompareOperator, (QueryDescriptorNode) node.RigthElement);
					var items2 = new[] {rigthField};
					sql.Append(WhereClauseToSql(node.LeftNode, node.CompareOperator, items2));
					break;

				case QueryDescriptorElementTypes.IsNull:
					sql.Append(WhereClauseToSql(node.LeftNode, node.CompareOperator, null));
					break;

				case QueryDescriptorElementTypes.Constant:
				case QueryDescriptorElementTypes.Parameter:
					CompareOperators compareOperator = node.CompareOperator;

					if (compareOperator == CompareOperators.Unknown)
					{
						throw new ArgumentException("CompareOpertors Unknown");
					}

					string parameterId = GetParameterId(query, node);
					object parameterValue = GetParameterValue(query, node, parametersValue);

					// Multi-value operators expand into one parameter per item, named from the
					// base id plus a zero-based index. Id p with three values gives @p_0, @p_1 and
					// @p_2. An empty list passes no items to WhereClauseToSql.
					if (IsCompareMultivalues(compareOperator))
					{
						IEnumerable eParameterValue = parameterValue as IEnumerable;
						if (parameterValue is IEnumerable == false)
						{
							throw new ArgumentException(string.Format("Con l'operatore {0} deve essere presente una lista di valori", compareOperator));
						}

						IList<string> items = new List<string>();
						int idx = 0;
						foreach (object listValue in eParameterValue)
						{
							string currentId = string.Format("{0}_{1}", parameterId, idx);

							items.Add(GetSqlParam(currentId));
							parametersQuerySql.Add(currentId, listValue);

							idx++;
						}

						sql.Append(WhereClauseToSql(node.LeftNode, compareOperator, items.ToArray()));
					}
					else
					{
						sql.Append(WhereClauseToSql(node.LeftNode, compareOperator, new []{GetSqlParam(parameterId)}));

						//// Operatore Is non prevede i parametri
						if (compareOperator != CompareOperators.Is && compareOperator != CompareOperators.IsNull)
						{
							//// Operatori come viene considerato come AddEsatly, Contains, ecc
							parameterValue = CreateParamsValue(compareOperator, parameterValue);
							
							(parametersQuerySql).Add(parameterId, parameterValue);
						}
					}

					break;

				default:
					throw new NotImplementedException();
			}

			return sql.ToString();
		}

		/// <summary>
		/// Gets the clause group to SQL.
		/// </summary>
		/// <param name="query">The query.</param>
		/// <param name="parametersValue">The parameters value.</param>
		/// <param name="parameters">paramsQuerySql list</param>
		/// <param name="clauseGroup">The clause group.</param>
		/// <returns>SQL as string</returns>
		private string GetClauseGroupToSql(QueryDescriptor query, QueryDescriptorParams parametersValue, QuerySqlParamsValues parameters, QueryDescriptorClauseGroup clauseGroup)
		{
			List<string> sqlList = new List<string>();
			foreach (IQueryDescriptorClause child in clauseGroup.Children)
			{
				string sql = this.GetClauseToSql(query, parametersValue, parameters, child);
				sqlList.Add(sql);
			}

			switch (clauseGroup.LogicalOperator)
			{
				case LogicalOperators.And:
					// Children are always wrapped in parentheses, so nested groups keep their
					// precedence inside the parent's AND or OR.
					return string.Format("({0})", string.Join(" AND ", sqlList));

				case LogicalOperators.Or:
					return string.Format("({0})", string.Join(" OR ", sqlList));

				case LogicalOperators.AndNot:
					// AndNot and OrNot negate the whole group: NOT (a AND b) and NOT (a OR b). Any
					// other operator yields an empty string.
					return string.Format("NOT ({0})", string.Join(" AND ", sqlList));

				case LogicalOperators.OrNot:
					return string.Format("NOT ({0})", string.Join(" OR ", sqlList));

				default:
					return string.Empty;
			}
		}

		/// <summary>
		/// Creates the params value.
		/// </summary>
		/// <param name="compareOperator">The compareOperator.</param>
		/// <param name="parameterValue">The parameter value.</param>
		/// <returns> parameter Value as <see cref="Object" /></returns>
		private static object CreateParamsValue(CompareOperators compareOperator, Object parameterValue)
		{
			switch (compareOperator)
			{
				case CompareOperators.AddEsatly:
				case CompareOperators.Contains:
					// AddEsatly is handled like Contains. For example "abc" becomes "%abc%",
					// StartLike gives "abc%" and EndsLike gives "%abc". Other operators return the
					// value unchanged.
					parameterValue = string.Format("%{0}%", parameterValue);
					break;
				case CompareOperators.StartLike:
					parameterValue = string.Format("{0}%", parameterValue);
					break;
				case CompareOperators.EndsLike:
					parameterValue = string.Format("%{0}", parameterValue);
					break;
			}

			return parameterValue;
		}

		/// <summary>
		/// Creates the field value.
		/// </summary>
		/// <param name="compareOperator">The compareOperator.</param>
		/// <param name="nodo">The nodo.</param>
		/// <returns> nodo as string</returns>
		private static string CreateFieldValue(CompareOperators compareOperator, QueryDescriptorNode nodo)
		{
			string field = nodo.ColumnDbNameWithTableDbName;
			switch (compareOperator)
			{
				case CompareOperators.AddEsatly:
				case CompareOperators.Contains:
					field = string.Format("CONCAT('%',{0},'%')", field);
					break;

				case CompareOperators.StartLike:
					field = string.Format("CONCAT({0},'%')", field);
					break;

				case CompareOperators.EndsLike:
					field = string.Format("CONCAT('%',{0})", field);
					break;
			}

			return field;
		}

		/// <summary>
		/// Gets the SQL param.
		/// </summary>
		/// <param name="paramId">The param id.</param>
		/// <returns>param value as <see cref="string" /></returns>
		private static string GetSqlParam(string paramId)
		{
			// The id is used as is after "@". Ids must therefore be valid SQL parameter names, and
			// list items depend on the "_index" suffix staying unique.
			return string.Format("@{0}", paramId);
		}
		#endregion

		#region Executors

		/// <summary>
		/// Esegui la query e ritorna un oggetto di tipo <see cref="QueryResult"/>.
		/// </summary>
		/// <param name="col">Colonne da restituire</param>
		/// <param name="query">Oggetto di tipo <see cref="QueryDescriptor"/> contenente la descrizione della query</param> 
		/// <param name="parametersValue">Hashtable contenente coppie [chiave, valore] o [chiave, lista di valori]</param>
		/// <returns>Oggetto di tipo <see cref="QueryResult"/> contenente i risultati della query</returns>
		public override QueryResult Execute(QueryIdentifierColumnList col, QueryDescriptor query, QueryDescriptorParams parametersValue)
		{
			string customSql; // build out variable 
			QuerySqlParamsValues parameters;
			// The SQL and its parameter values are built together. Parameter values are collected
			// while the text is generated, so the two come from the same pass.
			this.Build(query, parametersValue, out customSql, out parameters, false); // build out custom Sql, for multiple executions

			if (Logger.IsDebugEnabled())
				Logger.Debug("Execute: '{0}'", customSql);

			IConnectionProvider connectionProvider = ((ISession)ServerSession.Current).ConnectionProvider;
			// Parameters are added after Build, so the declared parameters of a custom query are
			// present even when its SQL text references them directly.
			this.AddParams(query, parameters);

			using (IWrappedConnectionProvider wrapped = connectionProvider.Wrap())
			{
				IDbCommand comm = DbCommand(wrapped, customSql, parameters);

				QueryResult queryResult;
				try
				{
					// The reader is consumed by the QueryResult constructor inside the using
					// block, before the wrapped connection is released.
					IDataReader dataReader = comm.ExecuteReader();
					queryResult = new QueryResult(col, query.PageNumber, dataReader);
				}
				catch (SqlException sqlEx)
				{
					if (Logger.IsErrorEnabled())
						Logger.Error("QueryExecutorSql Execute SQL exception: '{0}' - sql: {1}", sqlEx, customSql);

					throw sqlEx;
				}
				catch (IndexOutOfRangeException ioorEx)
				{
					if (Logger.IsErrorEnabled())
						Logger.Error("QueryExecutorSql Execute alias column NOT found: '{0}' - sql: {1}", ioorEx, customSql);

					throw ioorEx;
				}
				catch (Exception ex)
				{
					if (Logger.IsErrorEnabled())
						Logger.Error("QueryExecutorSql Execute generic Exception: '{0}' - sql: {1}", ex, customSql);

					throw ex;
				}
				return queryResult;
			}
		}
		

		/// <summary>
		/// Esegui la query e ritorna il numero di righe estratte.
		/// </summary>
		/// <param name="query">Oggetto di tipo <see cref="QueryDescriptor"/> contenente la descrizione della query</param>
		/// <param name="parametersValue">Hashtable <see cref="Hashtable"/> contenente coppie [chiave, valore] o [chiave, lista di valori]</param>
		/// <returns>Il numero di righe estratto dalla query</returns>
		public override long ExecuteCount(QueryDescriptor query, QueryDescriptorParams parametersValue)
		{
			string sqlOnlyCount; // build out variable 
			QuerySqlParamsValues parameters;
			this.Build(query, parametersValue, out sqlOnlyCount, out parameters, true); // build out only count Sql, for multiple executions

			if (Logger.IsDebugEnabled())
				Logger.Debug("ExecuteCount: '{0}'", sqlOnlyCount);

			IConnectionProvider connectionProvider = ((ISession)ServerSession.Current).ConnectionProvider;
			this.AddParams(query, parameters);

			using (IWrappedConnectionProvider wrapped = connectionProvider.Wrap())
			{
				IDbCommand comm = DbCommand(wrapped, sqlOnlyCount, parameters);

				object objResult;
				try
				{
					objResult = comm.ExecuteScalar();
				}
				catch (Exception ex)
				{
					if (Logger.IsErrorEnabled())
						Logger.Error("QueryExecutorSql ExecuteCount exception: '{0}' - sql: {1}", ex, sqlOnlyCount);

					throw ex;
				}
				// The scalar is parsed with the invariant culture, so both int and bigint results
				// become a long. Parsing a null result throws.
				return long.Parse(objResult.ToString(), CultureInfo.InvariantCulture);
			}
		}

		/// <summary>
		/// Add params for query
		/// </summary>
		/// <param name="query">The query</param>
		/// <param name="parameters">Params container</param>
		private void AddParams(QueryDescriptor query, QuerySqlParamsValues parameters)
		{
			// Only custom queries add every declared parameter. Generated queries register exactly
			// the parameters they emit while building.
			if (!query.IsCustomQuery)
				return;

			foreach (var parameter in query.Parameters)
			{
				var val = QueryParamGenerator.GetParameterValue(query, parameter);
				parameters.Add(parameter.Id, val);
			}
		}

		/// <summary>
		/// Create command from the Wrapped connection
		/// </summary>
		/// <param name="wrapped">Session wrapped</param>
		/// <param name="sql">sql</param>
		/// <param name="parameters">parametri per la query</param>
		/// <returns>DbCommand</returns>
		private static IDbCommand DbCommand(IWrappedConnectionProvider wrapped, string sql, QuerySqlParamsValues parameters)
		{
			IDbConnection conn = wrapped.Connection;

			IDbCommand comm = conn.CreateCommand();
			comm.CommandText = sql;
			comm.CommandType = CommandType.Text;

			// Each collected value becomes a command parameter whose name is its key in the
			// collection.
			foreach (var parameter in parameters)
			{
				var prm = comm.CreateParameter();
				prm.ParameterName = parameter.Key;
				prm.Value = parameter.Value;

				comm.Parameters.Add(prm);
			}

			// The connection from the wrapper may already be open, and it is opened only when it
			// is not.
			if (conn.State != ConnectionState.Open)
			{
				conn.Open();
			}

			return comm;
		}

		#endregion
	}
}
