/*
 * Configuration service for entity forms. It builds its form descriptor from the XML held by the
 * FormLayout it was given, checks arguments before handing configuration to the base class, and
 * adds one extra rule after the base has computed implicit links. Controls are grouped by entity
 * property path. When a path is shared by exactly two value controls and one of them is a
 * TMSLookupDescriptor, the other control is marked as an operation if it was unset, and the lookup
 * gets an Update link to it unless a link to it already exists.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Descriptors;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;

namespace SolraDex.AlyCE.UI.Metadata
{
    public class XMLEntityUIConfigurationService : BaseUIConfigurationService
    {
        #region Private Fields
        /// <summary>
        /// Non-null, as guaranteed by the constructor; only its XmlDef is read, each time a form
        /// descriptor is created.
        /// </summary>
        private readonly FormLayout _layout;
        #endregion Private Fields

        #region Constructors
        public XMLEntityUIConfigurationService(BaseForm owner, FormLayout layout) : base(owner)
        {
            if (layout == null)
            {
                throw new ArgumentNullException("layout");
            }
            _layout = layout;
        }
        #endregion Constructors

        #region BaseUIConfigurationService Protected Override
        protected override void Configure(IEnumerable<ControlDescriptor> container, BaseControl owner)
        {
            if (container == null)
            {
                throw new ArgumentNullException("container");
            }
            if (owner == null)
            {
                throw new ArgumentNullException("owner");
            }

            base.Configure(container, owner);
        }

        /// <summary>
        /// Calcola i link impliciti per i descrittori esitenti forniti in input.
        /// </summary>
        /// <param name="descriptors">Sequenza dei descrittori.</param>
        protected override void ComputeImplicitLinks(IEnumerable<ControlDescriptor> descriptors)
        {
            // The input is materialized once, so the base and the grouping below both see the same
            // list and the sequence is enumerated only once.
            var list = descriptors.ToList();
            base.ComputeImplicitLinks(list);
            var actualDescriptorRenameByEpp = from c in list
                                              group c by c.EntityPropertyPath
                                                  into g
                                                  select g;

            foreach (var innerGroupGK in actualDescriptorRenameByEpp)
            {
                // Controls with a null or empty path fall into a group with that key and are
                // skipped.
                if (string.IsNullOrEmpty(innerGroupGK.Key))
                {
                    continue;
                }
                List<ValueControlDescriptor> gr = innerGroupGK.OfType<ValueControlDescriptor>().ToList();
                // Only paths shared by exactly two value controls are handled, for example a
                // lookup and a text box both bound to "Customer.Code"; any other count is left as
                // is.
                if (gr.Count() == 2)
                {
                    var actualDescriptors = gr.OfType<TMSLookupDescriptor>().ToList();
                    if (actualDescriptors.Any() && BaseUIConfigurationService.Logger.IsDebugEnabled())
                    {
                        BaseUIConfigurationService.Logger.Debug("ComputeImplicitLinks for entity property path '{0}'",
                                                                actualDescriptors.First().EntityPropertyPath);
                    }
                    // If both controls in the pair are lookups, SingleOrDefault throws an
                    // InvalidOperationException; if neither is a lookup, nothing is linked.
                    var astract = actualDescriptors.SingleOrDefault();
                    if (astract != null)
                    {
                        // Removing the lookup from the pair of two leaves exactly the other
                        // control.
                        ValueControlDescriptor proteceted = gr.Except(actualDescriptors).SingleOrDefault();
                        if (proteceted != null)
                        {
                            // Only an unset IsOperation is forced to true; an explicit false from
                            // the descriptor is kept.
                            if (proteceted.IsOperation == null)
                            {
                                if (BaseUIConfigurationService.Logger.IsDebugEnabled())
                                {
                                    BaseUIConfigurationService.Logger.Debug(
                                        "IsOperation forced to 'True' for ValueControl '{0}'", proteceted.Name);
                                }
                                proteceted.IsOperation = true;
                            }
                            // Link targets are compared case-insensitively, so an existing link to
                            // "code" stops a second link to "Code" from being added. If two
                            // existing links already target the control, SingleOrDefault throws.
                            if (astract.Links.SingleOrDefault(l => l.To.Equals(proteceted.Name, StringComparison.InvariantCultureIgnoreCase)) == null)
                            {
                                var link = new Link(proteceted.Name, LinkType.Update);
                                astract.Links.Add(link);
                            }
                        }
                    }
                }
            }
        }
        #endregion BaseUIConfigurationService Protected Override
        #region BaseUIConfigurationService Protected Methods
        /// <summary>
        /// Crea il descrittore specifico di form (XMLEntityFormDescriptor) a partire da _layout.
        /// </summary>
        /// <returns>Descrittore di form appena creato da _layout.XmlDef</returns>
        protected override IFormDescriptor CreateFormDescriptor()
        {
            // Every call returns a new descriptor parsed from the same layout XML.
            return new XMLEntityFormDescriptor(_layout.XmlDef);
        }
        #endregion BaseUIConfigurationService Protected Methods
    }

}
