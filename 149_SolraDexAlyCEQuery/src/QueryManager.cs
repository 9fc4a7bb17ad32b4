/*
 * Runs, loads, saves and deletes query descriptors through one shared instance. The private
 * constructor takes the descriptor provider and builds one parameter generator shared by an SQL
 * executor and an in-memory executor; each query's QueryDataType picks which executor runs it.
 * Execute and ExecuteCount both build a fresh policy manager and call PrepareQuery, which applies
 * the policies, collects parameter values from the clauses and adds hidden key columns. Execute
 * then builds the result columns, runs the executor and calls ApplyAfter. Queries travel to and
 * from the provider as XML.
 */
using System;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Query.Policies;

namespace SolraDex.AlyCE.Query
{
    public class QueryManager : IQueryManager
    {
        private readonly QueryExecutor _executorDal;
        private readonly QueryExecutor _executorMemory;
        private static readonly QueryManager InternalInstance = new QueryManager();
        private readonly IFullDescriptorProvider _provider;
        private readonly IQueryDescriptorParamsGenerator _paramsGenerator;

        /// <summary>
        /// Returns an instance of the QueryManager
        /// </summary>
        public static QueryManager Instance
        {
            get { return InternalInstance; }
        }

        /// <summary>
        /// Returns the SQL executor built in the constructor; every call gets the same object.
        /// </summary>
        public QueryExecutor CreateDalExecutor()
        {
            return _executorDal;
        }

        private QueryManager()
        {
            _provider = DescriptorProvider.Instance;
            _paramsGenerator = new QueryDescriptorParamsGenerator();
            _executorDal = new QueryExecutorSql(_paramsGenerator);
            _executorMemory = new QueryExecutorMemory(_paramsGenerator);
        }

        /// <summary>
        /// InMemory picks the memory executor; any other value falls to the SQL one.
        /// </summary>
        private QueryExecutor GetQueryExecutor(QueryDescriptor query)
        {
            if (query.QueryDataType == QueryDataType.InMemory)
            {
                return _executorMemory;
            }
            else
            {
                return _executorDal;
            }
        }

        public QueryDescriptor GetQueryDescriptor(IQueryDescriptorItemDescriptor item)
        {
            if (item == null)
            {
                throw new ArgumentNullException("item");
            }

            if (string.IsNullOrEmpty(item.Xml))
            {
                throw new ArgumentException("item.Xml must be NOT NULL", "item");
            }

            var queryDescriptor = new QueryDescriptor();
            // XElement.Parse throws XmlException on malformed XML; FromXml then fills the new
            // descriptor.
            queryDescriptor.FromXml(System.Xml.Linq.XElement.Parse(item.Xml));
            return queryDescriptor;
        }

        public QueryDescriptor GetQueryDescriptor(Guid id)
        {
            // An empty Guid is rejected as if it were null. An id the provider does not know
            // yields null rather than an exception.
            if (Guid.Empty.Equals(id))
            {
                throw new ArgumentNullException("id");
            }

            var item = _provider.GetQuery(id);
            if (item == null)
            {
                return null;
            }

            return GetQueryDescriptor(item);
        }

        public QueryResult Execute(
            QueryDescriptor query)
        {
            var policyManager = new QueryDescriptorPolicyManager();
            QueryDescriptorParams parameters = PrepareQuery(query, policyManager);

            // Columns are read after PrepareQuery, so the hidden key columns it added to
            // SelectList are included.
            QueryIdentifierColumnList columns = GetResultColumns(query);
            var result = GetQueryExecutor(query).Execute(columns, query, parameters);
            policyManager.ApplyAfter(query, result);

            return result;
        }

        public long ExecuteCount(QueryDescriptor query)
        {
            var policyManager = new QueryDescriptorPolicyManager();
            QueryDescriptorParams parameters = PrepareQuery(query, policyManager);

            return GetQueryExecutor(query).ExecuteCount(query, parameters);
        }

        private QueryDescriptorParams PrepareQuery(QueryDescriptor query,
            QueryDescriptorPolicyManager policyManager)
        {
            // ApplyBefore must come before GetParametersFromClause. Policies clear and re-add
            // their parameter clauses, and only clauses present at collection time get values.
            policyManager.ApplyBefore(query);

            QueryDescriptorParams parameters = GetParametersFromClause(query);

            if (query.WithHiddenKey)
            {
                SetEntityKey(query, query.Root);
            }

            return parameters;
        }

        private QueryDescriptorParams GetParametersFromClause(QueryDescriptor query)
        {
            var parameters = new QueryDescriptorParams();
            // Only Parameter clauses contribute. Each one gets its id from the chosen executor, so
            // ids follow that executor's naming, and its value from the right-hand element.
            var queryParamClauses = from n in query.ClauseRoot
                                    where n.ClauseType == QueryDescriptorElementTypes.Parameter
                                    select n;
            foreach (QueryDescriptorClauseElement queryParamClause in queryParamClauses)
            {
                string id = GetQueryExecutor(query).GetParameterId(query, queryParamClause);
                var rigthValueElement = queryParamClause.RigthElement as QueryDescriptorWhereElementValue;
                // A parameter clause whose right element is not a value element aborts the whole
                // preparation with ArgumentException.
                if (rigthValueElement == null)
                {
                    throw new ArgumentException("node.RigthElement deve essere di tipo QueryDescriptorWhereElementValue", "query");
                }

                parameters.Add(id, rigthValueElement.Value);
            }

            return parameters;
        }

        private QueryIdentifierColumnList GetResultColumns(QueryDescriptor query)
        {
            // Builds one column per select element, in list order, labelled with the node's
            // Description and carrying its Hidden flag.
            var result = new QueryIdentifierColumnList();
            foreach (QueryDescriptorSelectElement qds in query.SelectList)
            {
                string label = qds.Node.Description;
                var identifierColumn = new QueryIdentifierColumn(qds.Alias, label, qds.Node.FieldType, qds.Node.RangeValueList, qds.Hidden);
                result.Add(identifierColumn);
            }

            return result;
        }

        /// <summary>
        /// Visits each node that nodeEntity yields when enumerated. For every one that is neither a
        /// LinkedProperty nor a LinkedExtension, its IsKey children are added to the select list as
        /// hidden columns.
        /// </summary>
        public void SetEntityKey(QueryDescriptor query, QueryDescriptorNode nodeEntity)
        {
            foreach (QueryDescriptorNode qn in nodeEntity)
            {
                if (qn.Type != QueryDescriptorNodeType.LinkedProperty && qn.Type != QueryDescriptorNodeType.LinkedExtension)
                {
                    foreach (QueryDescriptorNode key in qn.Childs.Where(f => f.IsKey))
                    {
                        query.SelectList.AddHidden(key);
                    }
                }
            }
        }

        /// <summary>
        /// Saves the specified query.
        /// </summary>
        /// <param name="query">The query.</param>
        /// <exception cref="ArgumentNullException">
        /// query is null.
        /// </exception>
        public void Save(QueryDescriptor query)
        {
            if (query == null)
            {
                throw new ArgumentNullException("query");
            }

            // The query's own Id is the storage key and its default description the stored label;
            // the whole descriptor is stored as serialized XML.
            var item = new QueryDescriptorItemDescriptor
            {
                Id = query.Id,
                Description = query.Descriptions.Default, 
                Xml = query.ToXml().ToString()
            };

            _provider.PublishQuery(item);
        }

        /// <summary>
        /// Deletes the specified query.
        /// </summary>
        /// <param name="query">The query.</param>
        /// <exception cref="ArgumentNullException">
        /// query is null.
        /// </exception>
        public bool Delete(QueryDescriptor query)
        {
            if (query == null)
            {
                throw new ArgumentNullException("query");
            }

            // Returns the provider's result unchanged.
            return _provider.DeleteQuery(query.Id);
        }

        /// <summary>
        /// Deletes the specified query.
        /// </summary>
        /// <param name="id">The query identifier.</param>
        public bool Delete(Guid id)
        {
            return _provider.DeleteQuery(id);
        }
    }
}
