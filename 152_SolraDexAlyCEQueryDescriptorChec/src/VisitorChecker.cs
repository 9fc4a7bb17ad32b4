/*
 * Runs the query descriptor checks for one connection and writes the results through the handle's
 * output manager. Check builds a container, gets the metadata explorer and data manager for
 * handle.Connection, and loads all metadata queries and property keys. When the CheckExecute flag
 * is set, it runs each query and compares item names with the column names it collects. When
 * CheckPropertyKey is set, it finds the query for each key's end entity and asks the reader for
 * the matching column. Both phases report percentage progress to the handle and catch their
 * failures as messages, while failures in the setup before them reach the caller.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using log4net.Util;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Query.Descriptor;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Services.Container;
using SolraDex.AlyCE.BuiltinStartUp;
using log4net.Repository;
using log4net.Config;
using log4net;
using System.Data;
using System.Data.Common;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Services.Configuration;
using System.Reflection;
using MD = SolraDex.AlyCE.MetaData;



namespace SolraDex.AlyCE.QueryDescriptorChecker
{
    /// <summary>
    /// Class for class checker 
    /// </summary>
    public class CheckerFactory
    {
        /// <summary>
        /// Check the <see cref="QueryDescriptor"/> and <see cref="PropertyKey"/>
        /// </summary>
        /// <param name="handle"><see cref="IHandleExecutor"/></param>

        public static void Check(IHandleExecutor handle)
        {
            // Each run builds its own container, and the services below come from its
            // ComponentManager. The explorer and the data manager are keyed by the selected
            // connection.
            var inmanager  = new SolraDexContainerProvider();
            var querymanager = inmanager.ComponentManager.GetService<IQueryDescriptorManager>();
            var propertyKeymanager = inmanager.ComponentManager.GetService<IPropertyKeyManager>();
            var output = handle.Output;
            var includeStackTrace = handle.IncludeStackTrace;
            var metaDataExplorerService= inmanager.ComponentManager.GetService<IMetaDataExplorerService>(handle.Connection);
            // All metadata queries are loaded up front. The result is reused as an IList when it
            // already is one, or copied into a list, so the count and the loop share one
            // materialized sequence.
            var listQueries = metaDataExplorerService.CreateQuerySet().Execute().Cast<SolraDex.AlyCE.MetaData.Query>();
            var queries = listQueries as IList<SolraDex.AlyCE.MetaData.Query> ?? listQueries.ToList();
            var propertyKeys = metaDataExplorerService.PropertyKeys;
            // The totals are the progress denominators. They are used only inside the loops, so an
            // empty list never divides by zero.
            int totalqueries= queries.Count();
            int totalPropertyKeys = propertyKeys.Count();
            int index = 0;
            // Each phase runs only when its bit is set in CheckConfiguration. The two checks are
            // independent, so either or both can run.
            if ((handle.CheckConfiguration & CheckType.CheckExecute) == CheckType.CheckExecute)
            {
                try
                {
                    // An exception not caught inside the per-query loop lands in the outer catch
                    // and stops the rest of the query phase.
                    var datamgr = inmanager.ComponentManager.GetService<IDataManager>(handle.Connection);
                    output.Inform("Query Testing Started", PriorityLevel.Info);

                    foreach (var q in queries)
                    {
                        // Integer percentage for the current query, reported before the query is
                        // checked. With 3 queries the steps are 33, 66 and 100.
                        var progress = ((index+1)*100)/totalqueries;
                        ReportProgressEventArgs args = new ReportProgressEventArgs(progress);
                        OnReportProgressChanged(null, args, handle);
                        String stmt= null;
                        // A statement that cannot be serialized is logged as an error, but the
                        // query is still validated and executed below.
                        try
                        {
                            stmt = datamgr.Provider.GetCommandDialectSerializer().SerializeCommand(q.BodyCommand);
                            output.Inform("Query Name =" + q.Name + " Statement = " + stmt, PriorityLevel.Debug);
                        }
                        catch (Exception ex)
                        {
                            output.Inform("Error in Query :" + q.Name + "     :Exception", PriorityLevel.Error);
                        }
                        q.Validate();

                        IList<String> list = new List<String>();
                    

                        output.Inform("Getting DataSet", PriorityLevel.Debug);
                        using (var comm = datamgr.CreateCommand(q.BodyCommand))
                        {
                            DataTable sch;
                            // The reader is used only to get its schema table and is disposed
                            // before the items are checked.
                            using (var reader = comm.ExecuteFastReader())
                                sch = reader.GetSchemaTable();
                            // Collects the column names of that schema table into the list used
                            // for the lookups below.
                            var colNames = (from DataColumn col in sch.Columns select col.ColumnName).ToList();
                            foreach (var colName in colNames)
                            {
                                output.Inform("creating list - colNames:" + colName, PriorityLevel.Debug);
                                list.Add(colName);
                            }

                            foreach (var item in q)
                            {
                                output.Inform("Checking item:" + item.Name + " in Query: " + q.Name, PriorityLevel.Debug);
                                try
                                {

                                    // An item matches by its alias when it has one, otherwise by
                                    // its full name, ignoring case. For example, alias "CustName"
                                    // matches a column "custname".
                                    var exists = list.Contains(item.Aliasname ?? item.Fullname, StringComparer.InvariantCultureIgnoreCase);

                                    var itemName = item.Name;

                                    // Mapping data model items skip both checks. Any other item is
                                    // an error when it is missing and a warning when it is present
                                    // but not displayable.
                                    if (!exists && !(item is MD.MappingDataModel))
                                    {
                                        output.Inform("Item\t" + item.Name + "\t doesn't exists in the query dataset \t" + q.Name,
                                            PriorityLevel.Error);
                                    }
                                    else if (!(item is MD.MappingDataModel) &&
                                             (!item.IsDisplayable))
                                    {
                                        output.Inform("Item\t" + item.Name + "\t is Not Displayable" + item.Name,
                                            PriorityLevel.Warning);
                                    }
                                }
                                catch (Exception ex)
                                {
                                    // A failure while checking one item gives an error line with
                                    // only the timestamp, plus the stack trace at Debug when
                                    // IncludeStackTrace is on. The loop then moves to the next
                                    // item.
                                    output.Inform("", PriorityLevel.Error);
                                    if (includeStackTrace) output.Inform(ex.StackTrace, PriorityLevel.Debug);
                                }
                            }

                        }
                        output.Inform("End of Testing " + q.Name, PriorityLevel.Debug);
                        index++;
                    }
                    output.Inform("Query Testing Ended", PriorityLevel.Info);
                }
                catch (Exception ex)
                {
                    output.Inform("Query Testing Be Aborted ", PriorityLevel.Error);
                    if (includeStackTrace) output.Inform(ex.StackTrace, PriorityLevel.Debug);
                }
            }
            // Resets the counter so the property key phase starts its own progress from the first
            // key.
            index = 0;
            if ((handle.CheckConfiguration & CheckType.CheckPropertyKey) == CheckType.CheckPropertyKey)
            {
                try
                {
                    output.Inform("PropertyKeys Testing Started", PriorityLevel.Info);
                    foreach (var propertyKey in propertyKeys)
                    {
                        // Same integer scaling as in the query phase, now over the property key
                        // count.
                        var progress = ((index + 1) * 100) / totalPropertyKeys;
                        ReportProgressEventArgs args = new ReportProgressEventArgs(progress);
                        OnReportProgressChanged(null, args, handle);
                        var propertyName = propertyKey.GenericName;
                        // The data manager is fetched again for each key from the selected
                        // connection. Its own query list is searched, not the metadata list loaded
                        // above.
                        var datamgr = inmanager.ComponentManager.GetService<IDataManager>(handle.Connection);
                        try
                        {
                            // The matching query is the first one whose target name equals the
                            // key's end entity name, using the default string Equals, so case
                            // matters.
                            var query = (from q in datamgr.Queries where q.Target.Name.Equals(propertyKey.EndEntityName) select q).FirstOrDefault();
                            if(query==null)
                                output.Inform("Missing query for" +propertyKey + " entity name = " + propertyKey.EndEntityName, PriorityLevel.Warning);

                            output.Inform("Looking for property" +propertyName + "in " + query.Name, PriorityLevel.Debug);
                            // Items match when their Reference text or their ReferredName equals
                            // the key's generic name. The first match is used below.
                            var property = from j in query where j.Reference.ToString() == propertyName || j.ReferredName == propertyName select j;
                            
                            if(property==null)
                                output.Inform("Missing Property for" + propertyKey, PriorityLevel.Warning);

                            output.Inform("Testing Property Key " + propertyKey, PriorityLevel.Debug);

                            // Runs the query and asks the reader for the ordinal of the first
                            // matching item's alias or full name. A column the reader lacks makes
                            // GetOrdinal throw, and the catch below reports that as an error for
                            // this key.
                            using (var dataReader = datamgr.CreateCommand(query.BodyCommand).ExecuteReader())
                            {
                                int ordinal = dataReader.GetOrdinal(property.FirstOrDefault().Aliasname ?? property.FirstOrDefault().Fullname);
                            }

                            output.Inform("Testing Property Key " + propertyKey, PriorityLevel.Debug);

                            output.Inform("End of Testing " + propertyKey, PriorityLevel.Debug);
                            index++;
                        }
                        catch (Exception ex)
                        {
                            output.Inform("Error in propertyKey : " + propertyKey, PriorityLevel.Error);
                            if (includeStackTrace) output.Inform(ex.StackTrace, PriorityLevel.Debug);
                        }                    
                    }
                    output.Inform("PropertyKeys Testing Ended", PriorityLevel.Info);
                }
                catch(Exception ex)
                {
                    output.Inform("PropertyKeys Testing Be Aborted", PriorityLevel.Error);
                    if (includeStackTrace) output.Inform(ex.StackTrace, PriorityLevel.Debug);
                }
            }
        }
       
        /// <summary>
        /// Passes progress on to the handle, which in the main window updates the progress label
        /// and bar.
        /// </summary>
        private static void OnReportProgressChanged(object sender, ReportProgressEventArgs e, IHandleExecutor handle)
        {
            handle.OnReportProgressChanged(sender, e);            
        }
    }

    /// <summary>
    /// Handle executor interface for check
    /// </summary>
    public interface IHandleExecutor
    {
        /// <summary>
        /// <see cref="IOutputManager"/>
        /// </summary>
        IOutputManager Output { get; }

        /// <summary>
        /// Key of the connection the checker uses to get its explorer and data manager services.
        /// </summary>
        string Connection { get; set; }

        /// <summary>
        /// When true, each caught exception is followed by its stack trace at Debug priority.
        /// </summary>
        bool IncludeStackTrace { get; set; }

        /// <summary>
        /// <see cref="CheckType"/>
        /// </summary>
        CheckType CheckConfiguration { get; set; }

        /// <summary>
        /// Called by the checker with a ReportProgressEventArgs whose Progress is an integer
        /// percentage between 0 and 100.
        /// </summary>
        void OnReportProgressChanged(object sender, ReportProgressEventArgs args);
    }
}
