/*
 * Extension methods that derive code-generation names for a DTO descriptor: its base class,
 * profile class name, namespace, source file path, and the set of DTOs it reaches. The namespace
 * and the related-DTO walk both depend on Fill, which links the DTO to its entity descriptor
 * through the shared DescriptorProvider.Instance and stores it on the descriptor. Later calls then
 * reuse that link. GetAllDtoDescriptors walks internal relations depth-first. A single dictionary
 * keyed by DTOName is shared across the whole walk, so each DTO is recorded once and cycles stop.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.Descriptors.Services;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Model;

namespace SolraDex.AlyCE.ProjectGenerator.Extension.Metadata
{
    using System.ComponentModel;

    [EditorBrowsable(EditorBrowsableState.Never)]
    internal static class DTODescriptorExtension {
 
        /// <summary>
        /// Complex DTOs inherit from "BaseDTO". Lookup DTOs and any other type get null, meaning no
        /// base class is written.
        /// </summary>
        public static string GetBaseClassAsString(this IDTODescriptor descriptor) {
            System.Diagnostics.Debug.Assert(descriptor != null);

            switch (descriptor.DTOType) {
                case Shared.EmbeddedDTOTypeEnum.Complex:
                    return "BaseDTO";
                case Shared.EmbeddedDTOTypeEnum.Lookup:
                    return null;
            }

            return null;
        }

        /// <summary>
        /// For a DTO named Order this gives "OrderProfile".
        /// </summary>
        public static string GetProfileClassName(this IDTODescriptor descriptor) {
            System.Diagnostics.Debug.Assert(descriptor != null);

            return string.Format("{0}Profile", descriptor.DTOName);
        }

        /// <summary>
        /// Throws InvalidOperationException when the entity has no biz name. It also throws when
        /// the biz name points to a component the provider cannot find.
        /// </summary>
        public static string GetNamespace(this IDTODescriptor descriptor) {
            System.Diagnostics.Debug.Assert(descriptor != null);

            // Fill has to run first, because descriptor.Entity is only set by Fill; without it the
            // next line would read null.
            Fill(descriptor);

            IEntityDescriptor entityDescriptor = descriptor.Entity;
            System.Diagnostics.Debug.Assert(entityDescriptor != null);
            IBizDescriptor bizDescriptor = entityDescriptor.BizDescriptor;

            // should be one
            string entityBizName = entityDescriptor.BizNames.SingleOrDefault();

            string @namespace;

            // SingleOrDefault returns null when BizNames is empty, which is caught here. It throws
            // if there are two or more names.
            if (string.IsNullOrEmpty(entityBizName))
            {
                string msg = string.Format("Expected not null bizName for entity '{0}'",entityDescriptor.EntityName);

                throw new InvalidOperationException(msg);
            }

            // If the entity belongs to the same biz component as its own BizDescriptor
            // (case-insensitive), that descriptor is used directly. Otherwise the component is
            // looked up by name.
            if (string.Equals(bizDescriptor.BizName,entityBizName, StringComparison.InvariantCultureIgnoreCase))
            {
                @namespace = GetNamespaceFromBizDescriptor(bizDescriptor);
            }
            else
            {
                IBizDescriptor descriptorForBizName = DescriptorProvider.Instance.FindDescriptorsFromBizName(entityBizName);

                if (descriptorForBizName == null)
                {
                    string msg = string.Format("Expected not null IBizDescriptor for bizName '{0}'", entityBizName);

                    throw new InvalidOperationException(msg);
                }

                @namespace = GetNamespaceFromBizDescriptor(descriptorForBizName);
            }

            return @namespace;
        }

        private static string GetNamespaceFromBizDescriptor(IBizDescriptor bizDescriptor) {
            if (bizDescriptor == null) throw new ArgumentNullException("bizDescriptor");
            // For a component named Sales this gives "SolraDex.FenriVia.Sales.DTO".
            return String.Format("SolraDex.FenriVia.{0}.DTO", bizDescriptor.ComponentName);
        }

        /// <summary>
        /// Running it a second time does nothing once Entity is set. Debug.Assert is compiled out
        /// of release builds, so there a failed lookup stores null, and the next call looks the
        /// entity up again.
        /// </summary>
        public static void Fill(this IDTODescriptor dtoDescriptor) {
            System.Diagnostics.Debug.Assert(dtoDescriptor != null);
            if (dtoDescriptor.Entity != null) {
                return; //already populated
	        }

            // populate entity member
            string entityName = dtoDescriptor.EntityName;
            System.Diagnostics.Debug.Assert(! string.IsNullOrEmpty(entityName));

            // get entity descriptor from dtoName
            IEntityDescriptor entityDescriptor = DescriptorProvider.Instance.FindDescriptorsFromEntityName(entityName);
            System.Diagnostics.Debug.Assert(entityDescriptor != null);

            // dto related to a valid entity
            dtoDescriptor.Entity = entityDescriptor;
        }

        /// <summary>
        /// Returns the starting DTO together with every DTO reachable through internal relations,
        /// each listed once. A fresh dictionary is created per call, so separate calls do not share
        /// results.
        /// </summary>
        public static IEnumerable<IDTODescriptor> GetAllDtoDescriptors(this IDTODescriptor dtoDescriptor) {

            System.Diagnostics.Debug.Assert(dtoDescriptor != null);

            IDictionary<string,IDTODescriptor> visited = new Dictionary<string, IDTODescriptor>();

            return dtoDescriptor.GetAllDtoDescriptorsCore(visited);
        }

        private static IEnumerable<IDTODescriptor> GetAllDtoDescriptorsCore(this IDTODescriptor dtoDescriptor, IDictionary<string, IDTODescriptor> visited) {
            VisitDTO(dtoDescriptor,visited);
            return visited.Select(k => k.Value);
        }

        /// <summary>
        /// The visited check and Add come before any recursion. This is what ends the walk when two
        /// DTOs refer to each other: A visits B, B sees A already recorded and stops.
        /// </summary>
        private static void VisitDTO(this IDTODescriptor dtoDescriptor, IDictionary<string, IDTODescriptor> visited) {
            if (visited.ContainsKey(dtoDescriptor.DTOName)) {
                return;
            }

            visited.Add(dtoDescriptor.DTOName, dtoDescriptor);

            // External relations and relations back to the same DTO are skipped. The recursion is
            // lazy and runs only when the foreach below enumerates the sequence. Each nested call
            // fills the same visited dictionary.
            IEnumerable<IDTODescriptor> internalRelateDtoDescriptors = dtoDescriptor.Relations
                .Where(irel => !irel.IsExternal && irel.RelatedDTOName!= dtoDescriptor.DTOName)
                .SelectMany(internalRelation => internalRelation.RelatedDTO.GetAllDtoDescriptorsCore(visited));


            foreach (IDTODescriptor internalRelDt in internalRelateDtoDescriptors) {
                if (visited.ContainsKey(internalRelDt.DTOName)) {
                    continue;
                }

                visited.Add(internalRelDt.DTOName, internalRelDt);
            }
            
        }

        /// <summary>
        /// Builds the .cs file path under the DTO source location. For example, DTO Order gives
        /// "Order.cs", or "OrderTests.cs" when generating a UnitTestServer project.
        /// </summary>
        internal static string GetCompilationUnitName(this IDTODescriptor dtoDescriptor,
                                                      IFileSystemStructure fileSystemStructure,
                                                      ProjectType type) {
            string location = fileSystemStructure.GetLocationFor(SourceType.DTO);
            string name = dtoDescriptor.DTOName;
            if (type == ProjectType.UnitTestServer) name += "Tests";

            return FileUtils.SetExtension(FileUtils.Combine(location, name), "cs");
        }

    }
}
