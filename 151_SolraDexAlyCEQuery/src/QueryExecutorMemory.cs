/*
 * Runs a query in memory over the items in the query's Data, reading each item through
 * IGetPropertyValue. Execute filters, then sorts, then pages. The clause tree is turned
 * recursively into a LINQ expression tree, compiled once into a predicate and applied with Where;
 * the sort columns become OrderBy and ThenBy calls; PageNumber and PageSize select a slice.
 * ExecuteCount applies only the filter. All three steps use deferred LINQ operators, so the
 * compiled predicate and the property reads run only when the returned sequence is enumerated.
 * Custom queries are rejected, and SQL text is never built.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.Query
{
    /// <summary>
    /// Questo tipo di query viene eseguito in memoria sui dati della query, applicando filtri, ordinamenti
    /// e paginazione tramite espressioni LINQ compilate.
    /// </summary>
    public class QueryExecutorMemory : QueryExecutor
    {
        /// <summary>
        /// Only hands the generator to the base class, where CompareToParameter values are
        /// resolved.
        /// </summary>
        public QueryExecutorMemory(IQueryDescriptorParamsGenerator qdParamsGenerator) : base(qdParamsGenerator)
        {
        }

        #region Metodi di servizio
        /// <summary>
        /// Null data gives null, which SetPage also passes on; a missing query or parameter set
        /// throws ArgumentNullException. A root clause with no children returns the data
        /// unfiltered, with no expression built or compiled.
        /// </summary>
        private IEnumerable<IGetPropertyValue> SetFilters(IEnumerable<IGetPropertyValue> dati, QueryDescriptor query, QueryDescriptorParams parametersValue)
        {
            if (dati == null) { return null; }

            if (null == query)
            {
                throw new ArgumentNullException("query");
            }

            if (null == parametersValue)
            {
                throw new ArgumentNullException("parametersValue");
            }

            if (!query.ClauseRoot.Children.Any())
            {
                return dati;
            }
            //creo un parametro rappresentativo dell'oggetto entity
            var entityIstanza = Expression.Parameter(typeof(IGetPropertyValue), "entity");

            //creo l'expression e ne eseguo il compile
            Expression<Func<IGetPropertyValue, bool>> queryMemoryExpression = Expression.Lambda<Func<IGetPropertyValue, bool>>(GetWhere(query, parametersValue, query.ClauseRoot, entityIstanza), entityIstanza);
            // The expression text is formatted only when info logging is enabled, because turning
            // a tree into a string visits the whole tree.
            if (Logger.IsInfoEnabled())
            {
                Logger.Info(string.Format("LINQ expression:'{0}'", queryMemoryExpression));
            }

            // The predicate is compiled once per call, so each item then costs only a delegate
            // call.
            Func<IGetPropertyValue, bool> func = queryMemoryExpression.Compile();

            return dati.Where(x => func(x));
        }
        /// <summary>
        /// PageNumber is zero-based here. With PageSize 10, PageNumber 0 takes items 0 to 9, and
        /// PageNumber 2 skips 20 and takes the next 10. A PageSize of zero or less turns paging off
        /// and returns every item.
        /// </summary>
        private IEnumerable<IGetPropertyValue> SetPage(IEnumerable<IGetPropertyValue> dati, QueryDescriptor query)
        {
            if (dati == null) { return null; }
            if (null == query)
            {
                throw new ArgumentNullException("query");
            }
            var pageSize = query.PageSize;
            if (pageSize <= 0)
            {
                return dati;
            }
            var calcola = query.PageNumber * pageSize;
            return dati.Skip(calcola).Take(pageSize);
        }


        /// <summary>
        /// entityIstanza is the Parameter defined above that represents the entity
        /// This is a recursive method that builds the Filter (or where in SQL terms) for the expression
        /// </summary>
        /// <param name="query"></param>
        /// <param name="parametersValue"></param>
        /// <param name="clause"></param>
        /// <param name="entityIstanza"></param>
        /// <returns></returns>
        private Expression GetWhere(QueryDescriptor query, QueryDescriptorParams parametersValue, IQueryDescriptorClause clause, ParameterExpression entityIstanza)
        {
            //in caso di foglia creo l'expresion del nodo
            var clauseElement = clause as QueryDescriptorClauseElement;
            // A leaf becomes one comparison. Groups recurse into their children, and a group with
            // no children gives null so its parent can drop it.
            if (clauseElement != null)
            {
                return GetExpressionSingola(query, parametersValue, clauseElement, entityIstanza);
            }

            //in caso di nodo creo l'expression di tutti i nodi figli riusendo questo metodo
            var clauseGroup = clause as QueryDescriptorClauseGroup;
            // Any clause that is neither a leaf element nor a group throws ArgumentException with
            // no message.
            if (clauseGroup == null)
            {
                throw new ArgumentException();
            }

            if (!clause.Children.Any())
            {
                return null;
            }

            // A single child is returned on its own, negated for the Not operators, without the
            // binary fold below.
            if (clause.Children.Count() == 1)
            {
                // When the only child yields null, the group yields null too and no Not is
                // applied.
                var single = GetWhere(query, parametersValue, clause.Children.First(), entityIstanza);
                if (single != null && (clauseGroup.LogicalOperator == LogicalOperators.NotAnd || clauseGroup.LogicalOperator == LogicalOperators.NotOr))
                {
                    single = Expression.Not(single);
                }
                return single;
            }

            // Children that give null, such as empty groups, are left out, so a group of [a,
            // empty, b] folds only a and b.
            IList<Expression> expressionList = new List<Expression>();
            foreach (var node in clauseGroup.Children)
            {
                var expressionCondition = GetWhere(query, parametersValue, node, entityIstanza);
                if (expressionCondition != null)
                {
                    expressionList.Add(expressionCondition);
                }
            }

            // When every child gave null the group gives null, and so may the root;
            // Expression.Lambda in SetFilters rejects a null body.
            if (!expressionList.Any())
            {
                return null;
            }

            //verifico l'operatore logico del gruppo
            Expression result;
            // If some children returned null, only the expressions left are folded; a single one
            // is used as is.
            switch (clauseGroup.LogicalOperator)
            {
                case LogicalOperators.And:
                    result = GetMultipleBinaryExpression(expressionList, Expression.AndAlso);
                    break;
                case LogicalOperators.Or:
                    result = GetMultipleBinaryExpression(expressionList, Expression.OrElse);
                    break;
                // NotAnd negates the whole fold, so [a, b, c] gives !((a && b) && c), not a
                // conjunction of negated terms.
                case LogicalOperators.NotAnd:
                    result = Expression.Not(GetMultipleBinaryExpression(expressionList, Expression.AndAlso));
                    break;
                case LogicalOperators.NotOr:
                    result = Expression.Not(GetMultipleBinaryExpression(expressionList, Expression.OrElse));
                    break;
                default:
                    throw new NotImplementedException(string.Format("operatore logico non supportato:{0}", clauseGroup.LogicalOperator));
            }
            return result;
        }
        private static Expression GetMultipleBinaryExpression(IList<Expression> condizioni, Func<Expression, Expression, Expression> exp)
        {
            // The fold runs from left to right, e.g. [a,b,c] gives ((a && b) && c); a single item
            // is returned as is.
            if (condizioni.Count == 1)
            {
                return condizioni[0];
            }
            // Callers never pass an empty list, where condizioni[0] would be out of range:
            // GetWhere returns earlier when no expression is left, and the In branch throws first.
            var expressionResult = exp(condizioni[0], condizioni[1]);
            for (var i = 2; i < condizioni.Count; i++)
            {
                expressionResult = exp(expressionResult, condizioni[i]);
            }
            return expressionResult;
        }

        /// <summary>
        /// Builds the comparison for one leaf. The entity's property is read by name through
        /// GetPropertyValue and converted to the field type, which is made nullable when the field
        /// is an optional value type. That value is then compared with the right-hand side
        /// according to the operator. The right-hand side is a typed constant, a second property
        /// read for CompareToField, a null constant for IsNull and IsNotNull, or a set of constants
        /// for In and Between.
        /// </summary>
        private Expression GetExpressionSingola(QueryDescriptor query, QueryDescriptorParams parametersList, QueryDescriptorClauseElement node, ParameterExpression entityIstanza)
        {
            if (node == null)
                throw new ArgumentNullException("node");
            Expression result;
            switch (node.ClauseType)
            {
                case QueryDescriptorElementTypes.Where:
                case QueryDescriptorElementTypes.CompareToField:
                case QueryDescriptorElementTypes.CompareToParameter:
                case QueryDescriptorElementTypes.Ordinal:
                    {
                        // For CompareToField this is the other field's name, not a value; for
                        // Ordinal it is null.
                        var parameterValue = GetParameterValue(query, node, parametersList);
                        //restituisce l'operatore richiesto
                        var operate = node.CompareOperator;
                        var nameField = Expression.Constant(node.LeftNode.PropertyName);

                        var mi = typeof(IGetPropertyValue).GetMethod("GetPropertyValue", new[] { typeof(string) });

                        Expression propertyValue = Expression.Call(entityIstanza, mi, nameField);
                        Expression parametroConfronto = null;
                        // Keeps the raw property read, before any conversion or trim, for the null
                        // tests of IsNull, IsNotNull and the string operators, so those tests run
                        // before any cast or trim.
                        Expression parametroConfronto2 = propertyValue;
                        var mandatory = node.LeftNode.PropertyDescriptor.Mandatory; var fieldType = node.LeftNode.FieldType;
                        // An optional value-type field is widened to its nullable form, e.g. int
                        // with Mandatory false becomes int?, so a null property value converts to
                        // null instead of throwing when the predicate runs.
                        Type tipoFiedlNotSterilized = GetFieldType(fieldType, mandatory);

                        //la memory Query serializza il valore pertanto il fieldType non è sterilizzato
                        if (operate == CompareOperators.IsNotNull || operate == CompareOperators.IsNull)
                        {
                            // Both null operators compare against a null constant, so the
                            // parameter value must be null; anything else throws
                            // ArgumentException.
                            parametroConfronto = Expression.Constant(null);
                            if (null != parameterValue)
                            {
                                //lancio di exception in quanto la condizione Expression dovrebbe essere di confronto con null quando list viene passato null
                                //altrimenti non effettua alcun filtro sulla ricerca
                                throw new ArgumentException(string.Format("con l'operatore '{0}' deve essere passato null come parametro", operate));
                            }
                        }
                        else
                        {
                            //caso di compare tra field e parametro;
                            //attenzione nel caso ci siano variazioni di datatype tra il campo dell'entity e del querydescriptor potrebbero sollevarsi eccezioni
                            propertyValue = Expression.Convert(propertyValue, tipoFiedlNotSterilized);

                            // For fields marked IsRTrimmed, both sides lose trailing white space.
                            // A string parameter is trimmed here, and the property read is wrapped
                            // so that null stays null and any other value gets TrimEnd with an
                            // empty char array, which trims white space. The TrimEnd call can only
                            // be built when the converted property is a string.
                            if (node.LeftNode.PropertyDescriptor.IsRTrimmed)
                            {
                                //eseguo il mio trim
                                if (parameterValue is string)
                                {
                                    parameterValue = ((string)parameterValue).TrimEnd();
                                }
                                var theTrim = typeof(string).GetMethod("TrimEnd", new[] { typeof(char[]) });
                                propertyValue = Expression.Condition(Expression.Equal(propertyValue, Expression.Constant(null, propertyValue.Type)), propertyValue, Expression.Call(propertyValue, theTrim, Expression.Constant(new char[] { })));
                            }
                            // The compared field is read from the same entity under the name
                            // returned by GetParameterValue. For the string operators it is turned
                            // into a string with ToString; otherwise it is converted to the left
                            // field's type so both sides match.
                            if (node.ClauseType == QueryDescriptorElementTypes.CompareToField)
                            {
                                var nomeFieldComparato = Expression.Constant(parameterValue);
                                parametroConfronto = Expression.Call(entityIstanza, mi, nomeFieldComparato);
                                if (IsCompareString(operate))
                                {
                                    var theCast = typeof(object).GetMethod("ToString", Type.EmptyTypes);
                                    parametroConfronto = Expression.Call(parametroConfronto, theCast);
                                }
                                else
                                {
                                    parametroConfronto = Expression.Convert(parametroConfronto, tipoFiedlNotSterilized);
                                }
                            }
                            else
                            {
                                // In, NotIn, Between and NotBetween carry a list, so no single
                                // constant is built here; their constants are built per element in
                                // the operator switch.
                                if (!IsCompareMultivalues(operate))
                                {
                                    //caso di compare tra field e parametro;
                                    //attenzione nel caso ci siano variazioni di datatype tra il campo dell'entity e del querydescriptor potrebbero sollevarsi eccezioni
                                    parametroConfronto = GetParametroConfronto(parameterValue, mandatory, fieldType);
                                }
                            }
                        }


                        switch (operate)
                        {
                            case CompareOperators.GreaterThan:
                                result = Expression.GreaterThan(propertyValue, parametroConfronto);
                                break;
                            case CompareOperators.LessThan:
                                result = Expression.LessThan(propertyValue, parametroConfronto);
                                break;
                            case CompareOperators.GreaterThanOrEqual:
                                result = Expression.GreaterThanOrEqual(propertyValue, parametroConfronto);
                                break;
                            case CompareOperators.LessThanOrEqual:
                                result = Expression.LessThanOrEqual(propertyValue, parametroConfronto);
                                break;
                            case CompareOperators.EqualTo:
                                // Both sides have the same type. When that type is nullable the
                                // comparison is lifted, so a null property equals a null constant
                                // and differs from any value.
                                result = Expression.Equal(parametroConfronto, propertyValue);
                                break;
                            case CompareOperators.NotEqualTo:
                                result = Expression.NotEqual(parametroConfronto, propertyValue);
                                break;
                            case CompareOperators.Contains:
                            case CompareOperators.NotContains:
                                // Both sides are turned into strings and matched
                                // case-insensitively with ordinal IndexOf, e.g. "Rossi" contains
                                // "OSS" at index 1. NotContains negates the match, and
                                // AddNotNullExpression puts a null test on the raw read first, so
                                // a null property matches neither Contains nor NotContains.
                                ValueAndParToString(ref propertyValue, ref parametroConfronto);
                                var mi3 = typeof(string).GetMethod("IndexOf", new[] { typeof(string), typeof(StringComparison) });
                                Expression e1 = Expression.Call(propertyValue, mi3, parametroConfronto, Expression.Constant(StringComparison.OrdinalIgnoreCase));
                                //deve essere non uguale a -1
                                e1 = Expression.NotEqual(e1, Expression.Constant(-1));
                                if (operate == CompareOperators.NotContains)
                                {
                                    e1 = Expression.Not(e1);
                                }
                                result = AddNotNullExpression(parametroConfronto2, e1);
                                break;
                            case CompareOperators.StartsWith:
                                ValueAndParToString(ref propertyValue, ref parametroConfronto);
                                // A case-insensitive prefix match in the invariant culture, behind
                                // the same null test; EndWith below works the same way on the
                                // suffix.
                                var mi1 = typeof(string).GetMethod("StartsWith", new[] { typeof(string), typeof(Boolean), typeof(System.Globalization.CultureInfo) });
                                var startexpression = Expression.Call(propertyValue, mi1, parametroConfronto, Expression.Constant(true), Expression.Constant(System.Globalization.CultureInfo.InvariantCulture));
                                result = AddNotNullExpression(parametroConfronto2, startexpression);
                                break;
                            case CompareOperators.EndWith:
                                ValueAndParToString(ref propertyValue, ref parametroConfronto);
                                var mi2 = typeof(string).GetMethod("EndsWith", new[] { typeof(string), typeof(Boolean), typeof(System.Globalization.CultureInfo) });
                                var endexpression = Expression.Call(propertyValue, mi2, parametroConfronto, Expression.Constant(true), Expression.Constant(System.Globalization.CultureInfo.InvariantCulture));
                                result = AddNotNullExpression(parametroConfronto2, endexpression);
                                break;
                            case CompareOperators.IsNull:
                                // The raw property read is compared with the null constant,
                                // without any type conversion.
                                result = Expression.Equal(parametroConfronto2, parametroConfronto);
                                break;
                            case CompareOperators.IsNotNull:
                                result = Expression.Not(Expression.Equal(parametroConfronto2, parametroConfronto));
                                break;
                            case CompareOperators.In:
                            case CompareOperators.NotIn:
                                //verifica che il valore sia enumerabile
                                var iEnumerator = parameterValue as IEnumerable;
                                if (null == iEnumerator)
                                {
                                    throw new ArgumentException(string.Format("Con l'operatore {0} deve essere passata una lista di valori", operate));
                                }
                                //che sia enumerabile non indica automaticamente che sia enumerable non generic
                                var listParams = new List<Expression>();
                                foreach (var myVall in iEnumerator)
                                {
                                    var par = GetParametroConfronto(myVall, mandatory, fieldType);
                                    listParams.Add(Expression.Equal(par, propertyValue));
                                }
                                if (!listParams.Any())
                                {
                                    throw new ArgumentException(string.Format("Con l'operatore {0} deve essere passato almeno un valore in una lista", operate));
                                }
                                if (listParams.Count > 1)
                                {
                                    result = GetMultipleBinaryExpression(listParams, Expression.OrElse);
                                }
                                else
                                {
                                    result = listParams.FirstOrDefault();
                                }

                                //nel caso di notin aggiungo la not
                                if (operate == CompareOperators.NotIn)
                                {
                                    result = Expression.Not(result);
                                }
                                break;
                            case CompareOperators.Between:
                            case CompareOperators.NotBetween:
                                //verifica che il valore sia enumerabile
                                var myParametro = parameterValue as IEnumerable;
                                if (null == myParametro)
                                {
                                    throw new ArgumentException(string.Format("Con l'operatore {0} deve essere passata una lista di valori", operate));
                                }
                                // Only the first two items are read, as inclusive lower and upper
                                // bounds, and any further items are ignored. For [10, 20] the test
                                // is v >= 10 && v <= 20, and NotBetween negates it.
                                var data = myParametro.GetEnumerator();
                                data.Reset();
                                data.MoveNext();
                                var mincitVal = data.Current;
                                data.MoveNext();
                                var maxitVal = data.Current;
                                var parMin = GetParametroConfronto(mincitVal, mandatory, fieldType);
                                var parMax = GetParametroConfronto(maxitVal, mandatory, fieldType);
                                var mi5 = Expression.GreaterThanOrEqual(propertyValue, parMin);
                                var mi6 = Expression.LessThanOrEqual(propertyValue, parMax);
                                var andReduce = Expression.AndAlso(mi5, mi6);
                                var reduce = andReduce;
                                result = reduce;
                                if (operate == CompareOperators.NotBetween)
                                {
                                    result = Expression.Not(result);
                                }

                                break;
                            default:
                                // Any operator not handled above throws
                                // ArgumentOutOfRangeException.
                                throw new ArgumentOutOfRangeException();
                        }


                        break;
                    }
                default:
                    // Clause types other than the four listed above throw NotImplementedException.
                    throw new NotImplementedException("Inesistente");
            }
            return result;
        }

        /// <summary>
        /// Wraps both sides in object.ToString so the string operators can apply to fields of any
        /// type; it runs after the Convert, so it acts on the converted value.
        /// </summary>
        private static void ValueAndParToString(ref Expression propertyValue, ref Expression parametroConfronto)
        {
            var theToString = typeof(object).GetMethod("ToString", Type.EmptyTypes);
            propertyValue = Expression.Call(propertyValue, theToString);
            parametroConfronto = Expression.Call(parametroConfronto, theToString);
        }
        /// <summary>
        /// Used only when the right side is another field, to choose between turning that field
        /// into a string and converting it to the left field's type.
        /// </summary>
        private static bool IsCompareString(CompareOperators compareOperator)
        {
            return compareOperator == CompareOperators.StartsWith
                   || compareOperator == CompareOperators.EndWith
                   || compareOperator == CompareOperators.Contains
                   || compareOperator == CompareOperators.NotContains;

        }

        /// <summary>
        /// Returns the value as a constant of the field type. A value of another runtime type goes
        /// through Convert.ChangeType to the field type, or to its underlying type when the field
        /// is nullable, so the string "42" for an int field becomes 42. A failed conversion becomes
        /// ArgumentException. A null value throws NullReferenceException at GetType, so only IsNull
        /// and IsNotNull can work with a null parameter.
        /// </summary>
        private static ConstantExpression GetParametroConfronto(object parameterValue, bool obbligatorio, Type fieldType)
        {
            Type parameterType = parameterValue.GetType();
            object parameterRealValue;
            if (parameterType != fieldType)
            {
                try
                {
                    parameterRealValue = Convert.ChangeType(parameterValue, Nullable.GetUnderlyingType(fieldType) ?? fieldType);
                }
                catch (Exception)
                {
                    throw new ArgumentException(string.Format("il paramentro di tipo:{0} non può essere usato con il field di tipo:{1}", parameterType, fieldType));
                }
            }
            else
            {
                parameterRealValue = parameterValue;
            }
            // For optional value-type fields the constant is typed nullable, matching the
            // converted property read so both comparison operands have the same type.
            fieldType = GetFieldType(fieldType, obbligatorio);
            return Expression.Constant(parameterRealValue, fieldType);
        }

        /// <summary>
        /// Determina l'effettivo Type del parametro in input, in caso di mandatory==false e di tipo value effettua la nullable sterilization
        /// del type req.
        /// es. in caso di Literal sterilizza in Literal? in caso di Literal? lascia stare
        /// Nota: il processo di sterilixation dello stesso Type avviene di default in modo che Literal == Literal?
        /// Quindi alla fine da sterilizzare c'è solo il caso di Literal e mandatory == false
        /// </summary>
        /// <param name="fieldType"></param>
        /// <param name="obbligatorio"></param>
        /// <returns></returns>
        private static Type GetFieldType(Type fieldType, bool obbligatorio)
        {

            // Only value types of optional fields change: int with mandatory false gives int?,
            // while int with mandatory true, and reference types such as string, are returned as
            // they are.
            if (fieldType.IsValueType && !obbligatorio)
            {
                fieldType = typeof(Nullable<>).MakeGenericType(fieldType);
            }
            return fieldType;
        }

        /// <summary>
        /// Crea l'espressione relativa al NotNull
        /// </summary>
        /// <param name="propertyValue"></param>
        /// <param name="expressionSelected"></param>
        /// <returns></returns>
        private static Expression AddNotNullExpression(Expression propertyValue, Expression expressionSelected)
        {
            // AndAlso short-circuits, so the selected string test, and the ToString calls inside
            // it, run only for non-null values.
            return Expression.AndAlso(Expression.NotEqual(propertyValue, Expression.Constant(null)), expressionSelected);
        }

        #endregion
        #region ovveride dei metodi astratti

        /// <summary>
        /// Custom queries throw ArgumentException. The steps run filter, sort, page in that order,
        /// so a page is cut from the sorted matches; the QueryResult gets the page number and the
        /// deferred sequence.
        /// </summary>
        public override QueryResult Execute(QueryIdentifierColumnList col, QueryDescriptor query, QueryDescriptorParams parametersValue)
        {
            var queryCustom = query.IsCustomQuery;
            if (queryCustom)
            {
                throw new ArgumentException("la collezione non supporta la queryCustom");
            }
            var datiFiltered = SetFilters(query.Data, query, parametersValue);
            var datiSorted = SetOrders(datiFiltered, query);

            var result = SetPage(datiSorted, query);

            return new QueryResult(col, query.PageNumber, result);
        }

        /// <summary>
        /// Counts every match of the filter, ignoring sort and paging, and enumerates the sequence
        /// at once; null data makes Count throw ArgumentNullException.
        /// </summary>
        public override long ExecuteCount(QueryDescriptor query, QueryDescriptorParams parametersValue)
        {
            var queryCustom = query.IsCustomQuery;
            if (queryCustom)
            {
                throw new ArgumentException("la collezione non supporta la queryCustom");
            }
            var datiFiltered = SetFilters(query.Data, query, parametersValue);
            return datiFiltered.Count();
        }

        /// <summary>
        /// Always throws, so the GetSqlQuery inherited from the base class also throws for this
        /// executor.
        /// </summary>
        public override string BuildSql(QueryDescriptor query, QueryDescriptorParams parameters, bool onlyCount, out QuerySqlParamsValues parametersList)
        {
            throw new NotImplementedException("questo tipo di query NON supporta SQL");
        }
        #endregion
        #region Overrides of MemoryManager

        /// <summary>
        /// The first sort column starts with OrderBy or OrderByDescending, and later columns add
        /// ThenBy or ThenByDescending, e.g. [Name ascending, Date descending] gives
        /// OrderBy(Name).ThenByDescending(Date). The cast to IOrderedEnumerable is valid because
        /// from the second column on the sequence comes from an ordering call. With no sort columns
        /// the input is returned unchanged.
        /// </summary>
        private static IEnumerable<IGetPropertyValue> SetOrders(IEnumerable<IGetPropertyValue> datiSorted, QueryDescriptor query)
        {
            var colonne = query.SortedNodes;
            var hasItemsPostProcess = colonne.Any();
            if (hasItemsPostProcess)
            {
                var cnt = 0;
                foreach (var column in colonne)
                {
                    // Declared inside the loop body, so each key lambda captures its own column
                    // name even though sorting runs later, when the sequence is enumerated.
                    var fieldName = column.Node.PropertyName;
                    if (cnt++ == 0)
                    {
                        if (column.OrderType == OrderTypes.Ascending)
                        {
                            datiSorted = datiSorted.OrderBy(x => x.GetPropertyValue(fieldName));
                        }
                        else
                        {
                            datiSorted = datiSorted.OrderByDescending(x => x.GetPropertyValue(fieldName));
                        }
                    }
                    else
                    {
                        if (column.OrderType == OrderTypes.Ascending)
                        {
                            datiSorted = ((IOrderedEnumerable<IGetPropertyValue>)datiSorted).ThenBy(x => x.GetPropertyValue(fieldName));
                        }
                        else
                        {
                            datiSorted = ((IOrderedEnumerable<IGetPropertyValue>)datiSorted).ThenByDescending(x => x.GetPropertyValue(fieldName));
                        }
                    }
                }
            }
            return datiSorted;
        }

        #endregion
    }
}
