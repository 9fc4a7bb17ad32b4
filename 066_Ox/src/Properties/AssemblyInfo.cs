// The assembly attributes of the library (the original file is missing): the message types the
// message registry accepts, and the mark of the assembly that holds web-service contracts.
using System;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Sys.OxComponentModel;

// Messages: the wrappers (OxMessage<T>, OxUntypedMessage) and any user class or structure.
[assembly: _IMessagesTypeAuthorized(typeof(IOxMessage), typeof(_IOxUntypedMessage))]
[assembly: _VMessagesTypeAuthorized(typeof(object))]
[assembly: _UserMessageTypeAuthorized(typeof(object))]
[assembly: _NullableTypeMessageAuthorized(typeof(IOxMessage), typeof(_IOxUntypedMessage))]
[assembly: _UntypedMessage(typeof(_IOxUntypedMessage))]
[assembly: _TypeOfSystemMessage(typeof(_IOxUntypedMessage))]

// The web-service contracts of CommonApplicationServices are declared in this assembly.
[assembly: MelneLinAssemblyContrat]
