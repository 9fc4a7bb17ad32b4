/*
 * Declares a disposable dependency-injection container. Types are registered as
 * interface-to-implementation pairs with RegistrationOptions, then resolved one at a time, by
 * name, or all at once. The generic overloads check at compile time that the implementation is a
 * class assignable to the interface.
 */
using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.Shared.IoC
{
    public interface IIoCContainer : IDisposable
    {
        void Register<TInterface,TImplementation>(RegistrationOptions options)
            where TInterface:class
            where TImplementation:class,TInterface;

        void Register(Type @interface, Type implementation, RegistrationOptions options);

        TInterface Resolve<TInterface>()
            where TInterface : class;

        object Resolve(Type @interface);

        TInterface Resolve<TInterface>(string name)
            where TInterface : class;

        object Resolve(Type @interface, string name);

        IEnumerable<TInterface> ResolveAll<TInterface>()
            where TInterface : class;

        IEnumerable<object> ResolveAll(Type @interface);
    }
}
