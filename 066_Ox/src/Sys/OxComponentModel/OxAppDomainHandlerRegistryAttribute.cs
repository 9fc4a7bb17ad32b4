/*
 * Repeatable assembly-level attribute that names a handler type. The constructor rejects null, and
 * also rejects any type that ClassUtils.CheckInterface does not accept against
 * IOxAppDomainHandler. NewHandler builds an instance of that type through
 * ClassUtils.CreateNonPublicInstance and returns it as the handler interface.
 */
using System;
using System.Reflection;
using Ox.Sys.Ressources;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;

namespace Ox.Sys.OxComponentModel
{
	[AttributeUsage(AttributeTargets.Assembly, Inherited = false, AllowMultiple = true)]
	public sealed class OxAppDomainHandlerRegistryAttribute : OxBaseAttribute
	{
		private static readonly Type _ContractHandler = typeof( IOxAppDomainHandler );

		public static Type ContractHandler
		{
			get { return OxAppDomainHandlerRegistryAttribute._ContractHandler; }
		}
		#region public System.Type Handler {get;}
		
		private readonly Type handler;

		public Type Handler
		{
			get { return handler; }
		}
		#endregion

		#region public IOxAppDomainHandler NewHandler()

		public IOxAppDomainHandler NewHandler()
		{
            // Each call creates a fresh handler, so callers that need one shared instance must
            // keep the result themselves.
            return (IOxAppDomainHandler)ClassUtils.CreateNonPublicInstance(handler);
		}
		#endregion

		public OxAppDomainHandlerRegistryAttribute( Type handler )
		{
			if ( handler == null )
			{
				throw new OxArgumentNullException ( "handler" );
			}

			// This check runs in the constructor, so a bad type fails when the attribute is read,
			// not later when NewHandler is called.
			if ( !ClassUtils.CheckInterface ( handler, OxAppDomainHandlerRegistryAttribute._ContractHandler,  false ) )
			{
				throw new OxInvalidCastException ( handler.FullName + " : handler not implemented : " + OxAppDomainHandlerRegistryAttribute._ContractHandler.FullName ); 
			}

			this.handler = handler;
		}
	}


}
