/*
 * Carries the tree container and the added nodes to NodeAdded handlers.
 */
using System;
using Ox.Framework.Sys;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    [Serializable]
    internal sealed class _CommandIdNodeArgs : PRISATROMarshalByRefObject
                                                            , IOxCommandIdNodeArgs
    {
        private IOxTreeCommandId _Container;
        private IOxCommandIdNode[] _Nodes;
        
        #region Constructeurs

        /// <summary>
        /// Stores both references as given; the node array is not copied, so later changes to it
        /// are visible through Nodes.
        /// </summary>
        [System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        internal _CommandIdNodeArgs(IOxTreeCommandId container, IOxCommandIdNode[] nodes)
        {
            this._Container = container;
            this._Nodes = nodes;
        }

        #endregion
        #region IOxCommandIdNodeArgs Membres

        /// <summary>
        /// Null when the event is raised by an event source built without a container.
        /// </summary>
        public IOxTreeCommandId Container
        {
            get
            {
                return _Container;
            }
        }

        public IOxCommandIdNode[] Nodes
        {
            get
            {
                return _Nodes;
            }
        } 

        #endregion
    }
}
