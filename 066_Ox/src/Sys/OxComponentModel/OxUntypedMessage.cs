/*
 * Immutable message value identified only by a string id. The constructor rejects any id that
 * STRUtils.IsNullOrWhiteSpace flags, but the struct's default value still has a null Id.
 */
using System;
using System.Runtime.Remoting.Messaging;

using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using Ox.Framework.Sys.RegisterClasse.Classes;

namespace Ox.Sys.OxComponentModel
{
    [Serializable]
    [NoRegisterType()]
    [UnauthorizedRegistrationMessage()]
    public struct OxUntypedMessage:_IOxUntypedMessage, _GetIdMessage
    {   

        private readonly String id; 

        public String Id { get { return id; } }

    public OxUntypedMessage(String id)
        {
            if (STRUtils.IsNullOrWhiteSpace(id))
            {
                throw new OxArgumentException("id not defined!");
            }
            this.id = id; 
        }

       
    }
}
