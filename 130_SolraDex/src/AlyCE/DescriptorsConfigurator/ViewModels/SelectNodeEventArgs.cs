/*
 * Event data for selecting a tree node, with flags for expanding that node and for expanding
 * everything. Neither constructor sets ExpandAll, so it stays false unless a caller assigns the
 * field.
 */
using System;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    public class SelectNodeEventArgs : EventArgs
    {
        public bool ExpandeNode = false;
        public bool ExpandAll = false;

        /// <summary>
        /// Costruttore
        /// </summary>
        public SelectNodeEventArgs(bool isExpanded)
        {
            ExpandeNode = isExpanded;
        }

        /// <summary>
        /// Costruttore
        /// </summary>
        public SelectNodeEventArgs()
        {
            // Same result as the field initializer; the parameterless form always asks for no
            // expansion.
            ExpandeNode = false;
        }
    }
}
