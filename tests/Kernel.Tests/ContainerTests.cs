using System;
using System.Linq;
using SolraDex.AlyCE.IoC;
using SolraDex.AlyCE.Shared.IoC;
using Xunit;

namespace Kernel.Tests
{
    public class ContainerTests
    {
        public interface IGreeter { string Greet(string name); }
        public interface IUnregistered { }

        public class Greeter : IGreeter
        {
            public string Greet(string name) { return "Ciao " + name; }
        }

        [Fact]
        public void Container_RegistersAndResolvesNamedServicesByLifeTime()
        {
            IIoCContainer container = IoCContainer.Instance;
            container.Register<IGreeter, Greeter>(new RegistrationOptions("single") { Handling = LifeTime.Singleton });
            container.Register(typeof(IGreeter), typeof(Greeter), new RegistrationOptions("multi") { Handling = LifeTime.Transient });

            Assert.Equal("Ciao Anna", container.Resolve<IGreeter>("single").Greet("Anna"));
            Assert.Same(container.Resolve<IGreeter>("single"), container.Resolve<IGreeter>("single"));
            Assert.NotSame(container.Resolve(typeof(IGreeter), "multi"), container.Resolve(typeof(IGreeter), "multi"));
            Assert.True(container.ResolveAll<IGreeter>().Count() >= 2);
        }

        [Fact]
        public void Container_UnknownNameOrClassKey_IsRejected()
        {
            IIoCContainer container = IoCContainer.Instance;

            var ex = Assert.Throws<IoCResolutionException>(() => container.Resolve<IUnregistered>("missing"));
            Assert.Contains("missing", ex.Message);
            Assert.Throws<ArgumentException>(() => container.Register<Greeter, Greeter>(null));
        }
    }
}
