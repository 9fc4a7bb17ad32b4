using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;

namespace SolraDex.AlyCE.UI.Components.Forms.Data {
    /// <summary>
    /// ITreeContent per LookupFilterDialog
    /// </summary>
    public class LookupFilterTreeViewContent : ITreeViewContent, IGetSetPropertyValue {
        /// <summary>
        /// Nome Proprietà descrizione 
        /// </summary>
        public const string ProperyDescr = "Descrizione";
        /// <summary>
        /// Nome Proprietà selezione 
        /// </summary>
        public const string ProperySel = "Selezionato";

        private readonly QueryDescriptorNode _nodo;
        /// <summary>
        /// Shared by reference with every child node built from this one, so ticking a node
        /// anywhere in the tree changes the one list the caller passed in.
        /// </summary>
        private readonly IList<string> _checkedList;
        private readonly bool _loadAllNode;
        private readonly QueryDescriptor _query;

        /// <summary>
        /// Crea un nuovo LookupFilterTreeViewContent
        /// </summary>
        /// <param name="nodo"></param>
        /// <param name="checkedList"></param>
        /// <param name="query"></param>
        /// <param name="loadAllNode"></param>
        public LookupFilterTreeViewContent(QueryDescriptorNode nodo, IList<string> checkedList, QueryDescriptor query, bool loadAllNode) {
            _nodo = nodo;
            _checkedList = checkedList;
            _query = query;
            this._loadAllNode = loadAllNode;

        }


        #region IGetSetPropertyValue Members

        /// <summary>
        /// Get a named property value
        /// </summary>
        public object GetPropertyValue(string propertyName) {
            switch (propertyName) {
                case ProperyDescr:
                    return _nodo.Description;
                case ProperySel:
                    // The selection state is not stored on the node; a node counts as ticked when
                    // its alias is in the shared list.
                    return _checkedList.Contains(_nodo.Alias);
                default:
                    // Only the two property names above are supported; any other name throws.
                    throw new ArgumentException();
            }
        }

        /// <summary>
        /// Set a named property value
        /// </summary>
        public void SetPropertyValue(string propertyName, object value) {
            // Only the selection can be written; the description is read-only here.
            if (propertyName != ProperySel) {
                throw new NotImplementedException();
            }
            // The value must be a bool, otherwise the cast throws.
            if ((bool)value) {
                // The check keeps the shared list free of duplicate aliases when the same node is
                // ticked more than once.
                if (!_checkedList.Contains(_nodo.Alias)) {
                    _checkedList.Add(_nodo.Alias);
                }
            } else {
                // Unticking an alias that is not in the list leaves the list unchanged.
                _checkedList.Remove(_nodo.Alias);
            }
        }
        #endregion

        /// <summary>
        /// Restituisce true se il nodo ha figlio o se la lista è esplosa
        /// </summary>
        public bool IsGrouping() {
            return IsNodeGrouping(_nodo, this._loadAllNode);
        }

        /// <summary>
        /// Restituisce true se il nodo ha figli
        /// </summary>
        public static bool IsNodeGrouping(QueryDescriptorNode nodo, bool loadAllNode) {
            // A column is never a group. Any other node is a group when it already has children,
            // or always when loadAllNode is set, because its children can then be loaded on
            // demand.
            return nodo.Type != QueryDescriptorNodeType.Column
                   && (loadAllNode || nodo.Childs.Any());
        }

        #region ITreeViewContent Members

        /// <summary>
        /// Restituisce gli eventuali figli del nodo
        /// </summary>
        public IList<ITreeViewContent> Children {
            get {
                var content = new List<ITreeViewContent>();
                if (IsGrouping()) {
                    // Children are loaded from metadata only the first time; after that the node's
                    // own child list is reused.
                    if (_loadAllNode && !_nodo.Childs.Any()) {
                        FrameworkServices.MetadataInspector.PopulateChilds(_nodo);
                    }
                    foreach (QueryDescriptorNode childNode in _nodo.Childs) {
                        //nodo nel select list o grouping
                        if (_query.SelectList.Find(childNode) != null || IsNodeGrouping(childNode, this._loadAllNode) ) {
                            content.Add(new LookupFilterTreeViewContent(childNode, _checkedList, _query, this._loadAllNode));
                        }
                    }
                }
                return content;
            }
        }
        #endregion
    }
}
