/*
 * Loads an EDMX file, splits it into its conceptual, storage and mapping sections, and builds an
 * Entity Framework mapping collection from them. GenerateViews precomputes the mapping views,
 * writes them to an XML file with the mapping hash, and returns what is needed to generate the
 * matching view class. ValidateEdmx runs the same loading and view generation only to collect
 * errors. Both go through GetMappingItemCollection, which relies on SplitEdmx and throws when the
 * conceptual or storage schema has errors.
 */
using System;
using System.Collections.Generic;
using System.Data.Entity.Core.Mapping;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml;
using System.Xml.Linq;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.Utils;

namespace SolraDex.AlyCE.ProjectGenerator.Edmx
{
    using System.Data.Entity.Core.Metadata.Edm;
    using System.Data.Entity.Infrastructure.MappingViews;

    internal class EdmGen
    {
        /// <summary>
        /// param is set only when no blocking errors remain and is null otherwise, so callers must
        /// check it or the returned result before building the view class.
        /// </summary>
        public static ViewGenerationResult GenerateViews(IOutputManager outputManager, string objectContextName, string edmxFile, string viewOutput, string xmlViewFileName, string xmlViewNamespace, out ViewClassParameter param)
        {
            // from Edmx
            var edmxDocument = XDocument.Load(edmxFile);

            // load edm definition from ssdl, csdl and msl
            IList<EdmSchemaError> edmErrors, ssdlErrors, csdlErrors;
            // Throws if the conceptual or storage schema has errors, so only mapping problems
            // reach the checks below.
            var mappingItemCollection = GetMappingItemCollection(edmxDocument, out edmErrors, out csdlErrors, out ssdlErrors);

            var warningErrors = new List<EdmSchemaError>();
            var errors = new List<EdmSchemaError>();

             // Fills errors with every problem found while generating one view per entity set, and
             // views maps each set to its Entity SQL.
             var views = mappingItemCollection.GenerateViews(errors);
           
            // Errors with code 3033 whose message contains "DescrizioneLingua" are reported as
            // warnings and removed, so they alone do not stop the file from being written; ToList
            // snapshots them first, since removing from errors while enumerating the lazy query
            // would throw.
            var r = errors.Where(e => e.ErrorCode == 3033 && e.Message.Contains("DescrizioneLingua")).ToList();
            foreach (var item in r)
            {
                outputManager.Inform(item.Message, PriorityLevel.Warning);
                errors.Remove(item);
            }

            // if there aren't errors, create mapping view file
             if (!errors.Any())
             {
                 // The same hash is written into the XML file and copied into param.
                 var hash = mappingItemCollection.ComputeMappingHashValue();
                 
                 SaveViews(xmlViewFileName, hash, views);
                 
                 // The Guid in "N" format adds 32 hex digits without hyphens, so each run yields a
                 // different class name.
                 param = new ViewClassParameter
                 {
                     ContextTypeName = objectContextName,
                     MappingHashValue = hash,
                     ViewClassLocation = viewOutput,
                     ViewClassName = "ViewsForBaseEntitySets" + Guid.NewGuid().ToString("N"),
                     XmlViewNamespace = xmlViewNamespace,
                     XmlViewFileName = xmlViewFileName,
                     XmlViewName = FileUtils.GetFileName(xmlViewFileName)
                 };
             }
             else
                 param = null;

            // concat all validation result
             return new ViewGenerationResult(warningErrors.Concat((ValueOrEmptyEnumerable(errors))));
        }

        public static EdmxValidationResult ValidateEdmx(Stream edmx)
        {
            // The stream is rewound first, so it must be seekable and may already have been read.
            edmx.Seek(0, SeekOrigin.Begin);
            IList<EdmSchemaError> edmErrors, ssdlErrors, csdlErrors;
            var mappingErrors = new List<EdmSchemaError>();
            var edmxDocument = XDocument.Load(edmx);
            var mappingItemCollection = GetMappingItemCollection(edmxDocument, out edmErrors, out csdlErrors, out ssdlErrors);

            // Because GetMappingItemCollection throws on any conceptual or storage error, this
            // list can in practice hold only mapping load errors. Views are generated only when it
            // is empty, and their errors are then put first.
            var combinedErrors = ValueOrEmptyEnumerable(edmErrors).Concat(ValueOrEmptyEnumerable(csdlErrors)).Concat(ValueOrEmptyEnumerable(ssdlErrors));
            IEnumerable<EdmSchemaError> errors = combinedErrors;
            if (!combinedErrors.Any())
            {
                mappingItemCollection.GenerateViews(mappingErrors);
                errors = ValueOrEmptyEnumerable(mappingErrors).Concat(ValueOrEmptyEnumerable(edmErrors).Concat(ValueOrEmptyEnumerable(ssdlErrors)).Concat(ValueOrEmptyEnumerable(csdlErrors)));
            }
            return new EdmxValidationResult(errors);
        }

        #region Helpers

        /// <summary>
        /// Writes a views root element with a MappingHash attribute, and one view element per
        /// entity set whose extent attribute is the container-qualified set name and whose CDATA
        /// body is its Entity SQL. An existing file at the path is overwritten.
        /// </summary>
        private static void SaveViews(string embeddedViewsFileName,
            string mappingHashValue,
            Dictionary<EntitySetBase, DbMappingView> views)
        {
            var settings = new XmlWriterSettings { Indent = true };

            using (var xmlWriter = XmlWriter.Create(embeddedViewsFileName, settings))
            {
                xmlWriter.WriteStartElement("views");
                xmlWriter.WriteAttributeString("MappingHash", mappingHashValue);
                foreach (var view in views)
                {
                    xmlWriter.WriteStartElement("view");
                    xmlWriter.WriteAttributeString("extent", GetExtentFullName(view.Key));
                    xmlWriter.WriteCData(view.Value.EntitySql);
                    xmlWriter.WriteEndElement();
                }
                xmlWriter.WriteEndElement();
            }
        }

        /// <summary>
        /// Lets error lists that may be null be concatenated without null checks.
        /// </summary>
        private static IEnumerable<T> ValueOrEmptyEnumerable<T>(IEnumerable<T> source)
        {
            return source ?? Enumerable.Empty<T>();
        }

        /// <summary>
        /// For example, set Orders in container ShopContext gives ShopContext.Orders.
        /// </summary>
        private static string GetExtentFullName(EntitySetBase entitySet)
        {
            return string.Format("{0}.{1}", entitySet.EntityContainer.Name, entitySet.Name);
        }

        /// <summary>
        /// The three out lists receive, in order, the conceptual, storage and mapping load errors.
        /// A non-empty conceptual or storage list raises an exception listing each message before
        /// the mapping is built.
        /// </summary>
        private static StorageMappingItemCollection GetMappingItemCollection(
            XDocument edmx,
            out IList<EdmSchemaError> edmErrors,
            out IList<EdmSchemaError> ssdlErrors,
            out IList<EdmSchemaError> csdlErrors)
        {
            XmlReader ssdlReader;
            XmlReader csdlReader;
            XmlReader mslReader;

            SplitEdmx(edmx, out csdlReader, out ssdlReader, out mslReader);

            var edmItemCollection = EdmItemCollection.Create(new[] { csdlReader }, null, out edmErrors);
            var storeItemCollection = StoreItemCollection.Create(new[] { ssdlReader }, null, null, out ssdlErrors);

            if (edmErrors.Count > 0 || ssdlErrors.Count > 0)
            {
                var message = new StringBuilder("Generating Views errors ->");
                foreach (var a in edmErrors)
                {
                    message.AppendLine(string.Format("EDM ERROR: {0}", a.Message));
                }
                foreach (var a in ssdlErrors)
                {
                    message.AppendLine(string.Format("SSDL ERROR: {0}", a.Message));
                }
                throw new Exception(message.ToString());
            }

            return StorageMappingItemCollection.Create(edmItemCollection, storeItemCollection, new[] { mslReader }, null, out csdlErrors);
        }

        /// <summary>
        /// Sections are looked up in the root element's namespace, whichever it is. The inner
        /// Schema or Mapping element is matched by local name only, ignoring case and namespace.
        /// </summary>
        private static void SplitEdmx(
            XDocument edmx,
            out XmlReader csdlReader,
            out XmlReader ssdlReader,
            out XmlReader mslReader)
        {
            var mapping = edmx.Root;
            Check.NotNull(mapping, null);

            var ns = mapping.Name.Namespace;

            // Single throws if any section is missing or appears more than once.
            var storageModels = edmx.Descendants(ns + "StorageModels").Single();
            var conceptualModels = edmx.Descendants(ns + "ConceptualModels").Single();
            var csmlMappings = edmx.Descendants(ns + "Mappings").Single();

            ssdlReader = storageModels
                .Elements()
                .Single(e => string.Equals(e.Name.LocalName, "Schema", StringComparison.OrdinalIgnoreCase))
                .CreateReader();
            csdlReader = conceptualModels
                .Elements()
                .Single(e => string.Equals(e.Name.LocalName, "Schema", StringComparison.OrdinalIgnoreCase))
                .CreateReader();
            mslReader = csmlMappings
                .Elements()
                .Single(e => string.Equals(e.Name.LocalName, "Mapping", StringComparison.OrdinalIgnoreCase))
                .CreateReader();
        }

        #endregion
    }
}
