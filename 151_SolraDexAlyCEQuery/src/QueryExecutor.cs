/*
 * Provides the common base for query executors. Subclasses supply Execute, ExecuteCount and
 * BuildSql. The base class turns clause elements into parameter names and values, and turns a
 * comparison operator with its operands into a SQL condition string. Values for CompareToParameter
 * clauses come from the generator passed to the constructor, which is the only instance state; the
 * logger is static and shared by every executor. GetSqlQuery depends on the subclass's BuildSql,
 * so an executor whose BuildSql throws cannot produce readable SQL.
 */
using System;
using System.Linq;

using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Query
{
    #region EXECUTOR BASE

    public abstract class QueryExecutor
    {
        #region proprietà private

        /// <summary>
        /// Static, so one logger instance is shared by all executors and all subclasses; the
        /// in-memory executor checks IsInfoEnabled before formatting expression trees for it.
        /// </summary>
        protected static readonly ILogManager Logger = SolraDex.AlyCE.Common.Diagnostics.CommonLogManager.FrameworkInstance;

        #endregion proprietà private

        #region costruttore

        /// <summary>
        /// Subclasses pass the generator up and it is not checked here, so a null generator only
        /// fails, with a NullReferenceException, when GetCompareToParameter resolves a
        /// CompareToParameter clause value.
        /// </summary>
        protected QueryExecutor(IQueryDescriptorParamsGenerator qdParamsGenerator)
        {
            QueryParamGenerator = qdParamsGenerator;
        }

        #endregion costruttore

        #region metodi pubblici

        /// <summary>
        ///esegue la query dal DB
        /// </summary>
        /// <param name="col"></param>
        /// <param name="query"></param>
        /// <param name="parametersValue"></param>
        /// <returns></returns>
        public abstract QueryResult Execute(QueryIdentifierColumnList col, QueryDescriptor query, QueryDescriptorParams parametersValue);

        /// <summary>
        /// Returns how many items the query matches; the in-memory override applies only the filter
        /// and ignores sorting and paging.
        /// </summary>
        public abstract long ExecuteCount(QueryDescriptor query, QueryDescriptorParams parametersValue);

        /// <summary>
        ///Ricava una stringa NON parametrica che simula il comando che viene passato all'engine di DB
        /// </summary>
        /// <param name="query"></param>
        /// <param name="parameters"></param>
        /// <param name="onlyCount"></param>
        /// <param name="parametersList"></param>
        /// <returns></returns>
        public abstract string BuildSql(QueryDescriptor query, QueryDescriptorParams parameters, bool onlyCount, out QuerySqlParamsValues parametersList);

        /// <summary>
        ///Ricava la sops in formato readable
        /// </summary>
        /// <param name="query"></param>
        /// <returns></returns>
        public string GetSqlQuery(QueryDescriptor query)
        {
            // Builds the text with an empty parameter set and onlyCount false; the parameter list
            // that BuildSql returns through its out argument is discarded, so only the command
            // text comes back.
            QuerySqlParamsValues parametersList;
            return this.BuildSql(query, new QueryDescriptorParams(), false, out parametersList);
        }
        #endregion metodi pubblici
        #region Internal QueryParamGenerator
        /// <summary>
        /// The setter is protected, so subclasses may replace the generator after construction;
        /// GetCompareToParameter reads it on each call.
        /// </summary>
        protected IQueryDescriptorParamsGenerator QueryParamGenerator { get; set; }
        
        /// <summary>
        /// data una querydescriptor ed un nodo del querydescriptor, determina il nome dell'identificatore del parametro
        /// nel caso di query SqlServer ed altri DBMS tale nome corrisponde a quello della dichiarazione delle variabili
        /// di input della Query.
        /// NB nel caso venga passata una query con nella parte WHERE uno scalare, il nome corrisponderà all'identificatore di tale scalare (o clausola)
        /// </summary>
        /// <param name="q"></param>
        /// <param name="node"></param>
        /// <returns></returns>
        public string GetParameterId(QueryDescriptor q, QueryDescriptorClauseElement node)
        {
            // A parameter Id is returned only for a CompareToParameter clause whose right element
            // is a value element holding an IQueryDescriptorParameter; if that value element holds
            // anything else, an ArgumentException is thrown. Every other case, including other
            // clause types and a right element that is not a value element, falls back to "v_"
            // plus the position that ClauseRoot.IndexOf reports, so a node at position 3 gets
            // "v_3".
            if (node.ClauseType == QueryDescriptorElementTypes.CompareToParameter)
            {
                //verifico se l'operatore e' di tipo parametrico
                QueryDescriptorWhereElementValue elementvalue = node.RigthElement as QueryDescriptorWhereElementValue;
                if (null != elementvalue)
                {
                    //verifico se il valore e' parametrico
                    var par = elementvalue.Value as IQueryDescriptorParameter;
                    if (null != par)
                    {
                        return par.Id;
                    }
                    throw new ArgumentException("parameter object missing: IQueryParameter ","par");
                }
            }
            return string.Format("v_{0}", q.ClauseRoot.IndexOf(node));
        }

        /// <summary>
        /// Resolves the right-hand value of a leaf clause by its type: the raw value for Where
        /// (null when the right element is not a value element), the generator's value for
        /// CompareToParameter, the compared field's property name for CompareToField, and null for
        /// Ordinal. Any other clause type throws NotImplementedException.
        /// </summary>
        protected object GetParameterValue(QueryDescriptor q, QueryDescriptorClauseElement node, QueryDescriptorParams parametersValue)
        {
            switch (node.ClauseType)
            {
                //caso di operandi di where
                case QueryDescriptorElementTypes.Where:
                    QueryDescriptorWhereElementValue elementvalue = node.RigthElement as QueryDescriptorWhereElementValue;
                    if (null == elementvalue)
                    {
                        //non ci sono parametri su questo where
                        return null;
                    }
                    return elementvalue.Value;
                case QueryDescriptorElementTypes.CompareToParameter:
                    return GetCompareToParameter(q, node);
                //caso di operandi di where verso un altro campo
                case QueryDescriptorElementTypes.CompareToField:
                    {
                        // This is a direct cast, so a non-null right element of another type
                        // throws InvalidCastException here; only a null right element reaches the
                        // ArgumentException below.
                        QueryDescriptorNode fieldCompare = (QueryDescriptorNode)node.RigthElement;
                        if (null == fieldCompare)
                        {
                            throw new ArgumentException("in CompareToField missing field", "node");
                        }
                        // The result is a field name, not a value; the in-memory executor reads
                        // that property from the same entity to compare the two fields.
                        return fieldCompare.PropertyName;
                    }
                case QueryDescriptorElementTypes.Ordinal:
                    return null;
            }
            throw new NotImplementedException(node.ClauseType.ToString());
        }

        /// <summary>
        /// Both failure cases throw the same ArgumentNullException naming the node: a right element
        /// that is not a value element, and a value that is not an IQueryDescriptorParameter.
        /// Otherwise the generator produces the actual value from the query and the parameter.
        /// </summary>
        private object GetCompareToParameter(QueryDescriptor q, QueryDescriptorClauseElement node)
        {
            //deriviamo il comparetoparameter dal RigthElement ed il parametro dal value
            QueryDescriptorWhereElementValue rightElementValue = node.RigthElement as QueryDescriptorWhereElementValue;
            if (null == rightElementValue)
            {
                throw new ArgumentNullException("node", string.Format("Parametro mancante per '{0}'", node));
            }
            var qDescParameter = rightElementValue.Value as IQueryDescriptorParameter;
            if (null == qDescParameter)
            {
                throw new ArgumentNullException("node", string.Format("Parametro mancante per '{0}'", node));
            }
            return this.QueryParamGenerator.GetParameterValue(q, qDescParameter);
        }


        #endregion
        #region metodi di servizio

        #region technical
        /// <summary>
        /// These are composite format templates: {0} is the left operand and {1} is the right
        /// operands joined by the separator that WhereClauseToSql picks. Contains, StartWith and
        /// EndWith share the same LIKE text, so any wildcards must already be part of the right
        /// operand.
        /// </summary>
        protected struct SqlConstants
        {
            public const string IsNull = "{0} IS NULL";
            public const string IsNotNull = "{0} IS NOT NULL";
            public const string EqualTo = "{0} = {1}";
            public const string NotEqualTo = "{0} != {1}";
            public const string GreaterThan = "{0} > {1}";
            public const string GreaterThanOrEqual = "{0} >= {1}";
            public const string LessThan = "{0} < {1}";
            public const string LessThanOrEqual = "{0} <= {1}";
            public const string Contains = "{0} LIKE {1}";
            public const string NotContains = "{0} NOT LIKE {1}";
            public const string StartWith = "{0} LIKE {1}";
            public const string EndWith = "{0} LIKE {1}";
            public const string Between = "{0} BETWEEN {1}";
            public const string NotBetween = "{0} NOT BETWEEN {1}";
            public const string In = "{0} IN ({1})";
            public const string NotIn = "{0} NOT IN ({1})";


            public const string NoneSeparator = "";
            public const string BetweenSeparator = " AND ";
            public const string InSeparator = ", ";
        }


        
        /// <summary>
        /// Uses the column name qualified by its table name. For EndWith on a column whose
        /// descriptor is marked IsRTrimmed, the column is wrapped in RTRIM so trailing blanks
        /// stored in the column do not stop a suffix match; other operators use the column
        /// unchanged.
        /// </summary>
        internal static string WhereClauseToSql(QueryDescriptorNode leftNode, CompareOperators op, params string[] rightOperand)
        {
            var leftOperand = leftNode.ColumnDbNameWithTableDbName;
            if (op == CompareOperators.EndWith && leftNode.PropertyDescriptor != null && leftNode.PropertyDescriptor.IsRTrimmed)
            {
                leftOperand = string.Format("RTRIM({0})", leftOperand);
            }
            return WhereClauseToSql(leftOperand, op, rightOperand);
        }
        internal static string WhereClauseToSql(string leftOperand, CompareOperators op, params string[] rightOperand)
        {
            switch (op)
            {
                case CompareOperators.IsNull:
                    return InternalWhereClauseToSql(SqlConstants.IsNull, leftOperand, SqlConstants.NoneSeparator);
                case CompareOperators.IsNotNull:
                    return InternalWhereClauseToSql(SqlConstants.IsNotNull, leftOperand, SqlConstants.NoneSeparator);
                case CompareOperators.EqualTo:
                    return InternalWhereClauseToSql(SqlConstants.EqualTo, leftOperand, SqlConstants.NoneSeparator, rightOperand);
                case CompareOperators.NotEqualTo:
                    return InternalWhereClauseToSql(SqlConstants.NotEqualTo, leftOperand, SqlConstants.NoneSeparator, rightOperand);
                case CompareOperators.GreaterThan:
                    return InternalWhereClauseToSql(SqlConstants.GreaterThan, leftOperand, SqlConstants.NoneSeparator, rightOperand);
                case CompareOperators.GreaterThanOrEqual:
                    return InternalWhereClauseToSql(SqlConstants.GreaterThanOrEqual, leftOperand, SqlConstants.NoneSeparator, rightOperand);
                case CompareOperators.LessThan:
                    return InternalWhereClauseToSql(SqlConstants.LessThan, leftOperand, SqlConstants.NoneSeparator, rightOperand);
                case CompareOperators.LessThanOrEqual:
                    return InternalWhereClauseToSql(SqlConstants.LessThanOrEqual, leftOperand, SqlConstants.NoneSeparator, rightOperand);
                case CompareOperators.Contains:
                    return InternalWhereClauseToSql(SqlConstants.Contains, leftOperand, SqlConstants.NoneSeparator, rightOperand);
                case CompareOperators.NotContains:
                    return InternalWhereClauseToSql(SqlConstants.NotContains, leftOperand, SqlConstants.NoneSeparator, rightOperand);
                case CompareOperators.StartsWith:
                    return InternalWhereClauseToSql(SqlConstants.StartWith, leftOperand, SqlConstants.NoneSeparator, rightOperand);
                case CompareOperators.EndWith:
                    return InternalWhereClauseToSql(SqlConstants.EndWith, leftOperand, SqlConstants.NoneSeparator, rightOperand);
                case CompareOperators.Between:
                    return InternalWhereClauseToSql(SqlConstants.Between, leftOperand, SqlConstants.BetweenSeparator, rightOperand);
                case CompareOperators.NotBetween:
                    return InternalWhereClauseToSql(SqlConstants.NotBetween, leftOperand, SqlConstants.BetweenSeparator, rightOperand);
                case CompareOperators.In:
                    return InternalWhereClauseToSql(SqlConstants.In, leftOperand, SqlConstants.InSeparator, rightOperand);
                case CompareOperators.NotIn:
                    return InternalWhereClauseToSql(SqlConstants.NotIn, leftOperand, SqlConstants.InSeparator, rightOperand);
            }
            return string.Empty;
        }

        /// <summary>
        /// Joins the right operands with the separator before formatting; with no operands the join
        /// gives an empty string, which the IsNull and IsNotNull templates do not use.
        /// </summary>
        protected static string InternalWhereClauseToSql(string baseString, string leftOperand, string separator, params string[] rightOperand)
        {
            string result;
            result = string.Format(
                    baseString,
                    leftOperand,
                    string.Join(separator, rightOperand)
                );
            return result;
        }

        #endregion technical
        /// <summary>
        /// True for the operators whose right side is a list of values rather than a single value;
        /// the in-memory executor uses it to skip building a single comparison constant for them.
        /// </summary>
        protected static bool IsCompareMultivalues(CompareOperators compareOperator)
        {
            return compareOperator == CompareOperators.In
                               || compareOperator == CompareOperators.NotIn
                               || compareOperator == CompareOperators.Between
                               || compareOperator == CompareOperators.NotBetween;
        }
        #endregion metodi di servizio


    }

    #endregion EXECUTOR BASE

}
