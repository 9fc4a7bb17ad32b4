/*
 * Raises NodeAdded for a command-id tree. Handlers are stored under a private key through AddEvent
 * and RemoveEvent. DoNodeAdded wraps the container and nodes in a _CommandIdNodeArgs and passes
 * them to DoEvent, with the container as the sender.
 */
using System;
using Ox.Framework.Sys;

namespace Ox.Sys.OxComponentModel.OxPlugIn
{
    [Serializable]
    internal sealed class _EventTreeCommandId : _AsyncEventCrossDomain
                                                , Ox.Sys.OxComponentModel.OxPlugIn.IOxEventTreeCommandId
                                                , Ox.Framework.Sys.Interfaces.IITCEventHandler
    {
        
        private IOxTreeCommandId container;
        
        #region Constructeurs
        /// <summary>
        /// Leaves container null, so Owner and the Container of every raised event are null.
        /// </summary>
        public _EventTreeCommandId() :base()
        {
        }

        [System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        public _EventTreeCommandId(IOxTreeCommandId container)
        {
            this.container = container;
        }
        #endregion

       #region Evenement

        [System.Security.Permissions.ReflectionPermissionAttribute(System.Security.Permissions.SecurityAction.Assert, Flags = System.Security.Permissions.ReflectionPermissionFlag.MemberAccess)]
        internal void DoNodeAdded(IOxCommandIdNode[] nodes)
        {
            // Builds a new args object on each call, and all handlers of that raise receive the
            // same node array.
            _CommandIdNodeArgs args = new _CommandIdNodeArgs(container, nodes);
            DoEvent(container, _NodeAddedKey, ref args);
        }

        public event CommandIdNodeHandler NodeAdded
        {
            add
            {
                AddEvent(_NodeAddedKey, value);
            }
            remove
            {
                RemoveEvent(_NodeAddedKey, value);
            }
        }
        /// <summary>
        /// An instance field, so each event source keys its handlers separately; field initializers
        /// run before any constructor body, so add and remove always see it set.
        /// </summary>
        private object _NodeAddedKey = new object();
        
        #endregion

        public IOxTreeCommandId Owner
        {
           get 
            {
                return this.container;
            }
        }

        public override bool IsAsyncOperation
        {
            get
            {
                return true;
            }
        }
    }
}
