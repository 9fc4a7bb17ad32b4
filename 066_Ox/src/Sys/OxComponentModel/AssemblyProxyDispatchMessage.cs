/*
 * Dispatches a message by resolving its type information through the OxRegisterMessages registry,
 * from either the message object or a string id, and then letting that type information dispatch
 * the message.
 */
using System;
using System.ComponentModel;
using Ox.Framework.Sys.RegisterClasse.Classes;

using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.OxComponentModel
{
    [Serializable]
    [ToolboxItem(true)]
    [DesignerCategory("OxMessaging")]
    public sealed class AssemblyProxyDispatchMessage : ProxyDispatchMessage
    {
        public AssemblyProxyDispatchMessage(IContainer container) : base(container)
        {
        }

        public AssemblyProxyDispatchMessage()
        {
        }

        protected override IResult DoDispatchMessage(object message)
        {
            // The object and id overloads both funnel into the IMessageTypeInfo overload, so the
            // actual dispatch happens in one place.
            return DoDispatchMessage(OxRegisterMessages.GetMessageTypeInfo(message), message);
        }
        protected override IResult DoDispatchMessage(IMessageTypeInfo messageTypeInfo, object message)
        {
            return messageTypeInfo.DispatchMessage(message);
        }

        protected override IResult DoDispatchMessage(string id, object message)
        {
            return DoDispatchMessage(OxRegisterMessages.GetMessageTypeInfo(id), message);
        }
    }
}
