/*
 * Builds the input control, the optional lookup control and the value binding for one query
 * filter. Each public method looks up the provider's query node whose alias matches the filter's
 * alias, so an unknown alias makes any of them throw ArgumentException. Range-value nodes become
 * combo boxes bound on the selected item. Key nodes of a few entity and property pairs get
 * dedicated controls and lookups, and other nodes get a date or text control.
 */
using System;
using System.Linq;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.UI.Components
{
    internal class ControlBuilder
    {
        protected static readonly ILogManager Logger = FrameworkServices.Logger;

        private readonly IEnhQueryProvider _provider;
        private readonly EnhQueryFilter _filter;

        internal ControlBuilder(IEnhQueryProvider provider, EnhQueryFilter filter)
        {
            if (provider == null)
            {
                throw new ArgumentNullException("provider");
            }

            if (filter == null)
            {
                throw new ArgumentNullException("filter");
            }

            // store
            this._provider = provider;
            this._filter = filter;
        }

        /// <summary>
        /// string.Equals compares ordinally and is case-sensitive. SingleOrDefault throws
        /// InvalidOperationException if two nodes share the alias, and no match becomes an
        /// ArgumentException naming the alias.
        /// </summary>
        private EnhQueryNode GetNode(string alias)
        {
            if (alias == null)
            {
                throw new ArgumentNullException("alias");
            }

            var node = _provider.QueryNodes.SingleOrDefault(n => string.Equals(alias, n.Alias));
            if (node != null)
            { 
                return node;
            }

            throw new ArgumentException(string.Format("node not found for alias '{0}'", alias), "alias");
        }

        public BaseControl CreateControl()
        {
            var node = GetNode(this._filter.Alias);

            // Range values are tested first, so a node that is both a range value and a key still
            // gets a combo box, preselected on the list's DefaultItem.
            if (node.IsRangeValue)
            {
                var rangeValues = new RangeValuesList(node.RangeValueList);
                var selectedItem = node.RangeValueList.DefaultItem;

                var combo = new TMSComboBox();
                combo.RangeValues = rangeValues;
                combo.SelectedItem = selectedItem;
                return combo;
            }

            // These tests run with lookup false, so a ContoPdcCG key with property GruppoCg10
            // falls through to the date or text choice here, while CreateLookup gives it a
            // TMSDefContoLookup.
            if (IsDefConto(node, lookup: false))
            {
                return new TMSDefConto();
            }
            if (IsContoCoin(node, lookup: false))
            {
                return new TMSContoCoin();
            }
            if (IsArticolo(node, lookup: false))
            {
                return new TMSArticolo();
            }
            if (IsVariante(node, lookup: false))
            {
                return new TMSVariante();
            }

            // Only a DateTime conversion type gets a date control; every other type, numeric
            // included, ends up as a text value control.
            var converter = ReflectionHelper.GetNullableInfo(node.Type);

            var conversionType = converter.ConversionType;
            if (conversionType == typeof(DateTime))
            {
                return new TMSDate();
            }

            return new TMSTextValue();
        }

        public BaseControl CreateLookup()
        {
            var node = GetNode(this._filter.Alias);
            // Lookups exist only for key nodes that are not range values; every other node returns
            // null, which callers must handle.
            if (node.IsRangeValue)
            {
                return null;
            }

            if (!node.IsKey)
            {
                return null;
            }

            TMSLookup lookup;
            var entityName = node.EntityName;

            if (IsDefConto(node, lookup: true))
            {
                lookup = new TMSDefContoLookup(entityName);
            }
            else if (IsArticolo(node, lookup: true))
            {
                lookup = new TMSArticoloLookup(entityName);
            }
            else if (IsVariante(node, lookup: true))
            {
                lookup = new TMSVarianteLookup(entityName);
            }
            else
            {
                lookup = new TMSLookup(entityName);
            }

            // For example, entity ArticoloMG with property CodiceArticoloMG yields
            // "ArticoloMG_CodiceArticoloMG".
            var valueExtractor = string.Format("{0}_{1}", node.EntityName, node.PropertyName);
            lookup.ValueExtractor = new[] { valueExtractor };
            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("ControlBuilder.CreateLookup: computed ValueExtractor='{0}'", valueExtractor);
            }

            // Info and InfoProvider are assigned only when the provider returns a value, leaving
            // the lookup's own values otherwise.
            var info = this._provider.GetLookupInfo(node);
            if (info != null)
            {
                lookup.Info = info;
            }

            var infoProvider = this._provider.GetLookupInfoProvider(node);
            if (infoProvider != null)
            {
                lookup.InfoProvider = infoProvider;
            }

            return lookup;
        }

        public BasePropertyBindingConfig CreateValueBinding(string bindingPath)
        {
            if (string.IsNullOrEmpty(bindingPath))
            {
                throw new ArgumentNullException("bindingPath");
            }

            var node = this.GetNode(this._filter.Alias);
            // Range-value nodes bind to the selected item, matching the TMSComboBox that
            // CreateControl builds for them; all others bind through the filter value.
            if (node.IsRangeValue)
            {
                return new SelectedItemPropertyBindingConfig(bindingPath);
            }

            return new EnhQueryFilterValuePropertyBindingConfig(bindingPath, this._filter);
        }

        #region SPECIAL TREATMENTS

        /// <summary>
        /// True only for a key node of entity ArticoloMG with property CodiceArticoloMG; the lookup
        /// flag does not change the result.
        /// </summary>
        private static bool IsArticolo(EnhQueryNode node, bool lookup)
        {
            if (node == null)
            {
                throw new ArgumentNullException("node");
            }

            // IsArticolo if entity is "ArticoloMG" and property is "CodiceArticoloMG"
            return
                node.IsKey &&
                string.Equals("ArticoloMG", node.EntityName) &&
                string.Equals("CodiceArticoloMG", node.PropertyName)
            ;
        }

        private static bool IsVariante(EnhQueryNode node, bool lookup)
        {
            if (node == null)
            {
                throw new ArgumentNullException("node");
            }

            // IsVariante if entity is "ArticoloMG" and property is "OpzioneMg5e"
            return
                node.IsKey &&
                string.Equals("ArticoloMG", node.EntityName) &&
                string.Equals("OpzioneMg5e", node.PropertyName)
            ;
        }

        private static bool IsDefConto(EnhQueryNode node, bool lookup)
        {
            if (node == null)
            {
                throw new ArgumentNullException("node");
            }

            // IsConto if entity is "ContoPdcCG" and property is "Conto"
            var isDefConto = 
                node.IsKey &&
                string.Equals("ContoPdcCG", node.EntityName)
            ;

            // In lookup mode GruppoCg10 also matches, so that property gets the account lookup
            // without the account input control.
            if (lookup)
            {
                return isDefConto && (
                    string.Equals("Conto", node.PropertyName) ||
                    string.Equals("GruppoCg10", node.PropertyName)
                );
            }
            return isDefConto && string.Equals("Conto", node.PropertyName);
        }

        private static bool IsContoCoin(EnhQueryNode node, bool lookup)
        {
            if (node == null)
            {
                throw new ArgumentNullException("node");
            }

            // IsContoCoin if entity is "ContoAnaliticoCI" and property is "Conto"
            var isContoCoin =
                node.IsKey &&
                string.Equals("ContoAnaliticoCI", node.EntityName)
            ;

            // With lookup true CodicePc01 also matches, but CreateLookup never calls this test, so
            // ContoAnaliticoCI keys get the generic TMSLookup there.
            if (lookup)
            {
                return isContoCoin && (
                    string.Equals("Conto", node.PropertyName) ||
                    string.Equals("CodicePc01", node.PropertyName)
                );
            }
            return isContoCoin && string.Equals("Conto", node.PropertyName);
        }

        #endregion // SPECIAL TREATMENTS
    }
}
