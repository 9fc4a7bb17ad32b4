using System;
using System.Collections.Generic;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.Module;
using Ox.Framework.Sys.PRISATROFactoryServices;
using Ox.Framework.Sys.PRISATROFactoryServices.Classes;
using Ox.Framework.Sys.PRISATROFactoryServices.Interfaces;
using Ox.Framework.Sys.PRISATROFactoryServices.Utils;
using Ox.Framework.Sys.PRISATROSecurity;
using Ox.Framework.Sys.RegisterClasse;
using Xunit;

namespace Ox.Tests
{
    public class RegisteredSample : PRISATROObject
    {
    }

    public class ClassRegistryTests
    {
        [Fact]
        public void RegisteredClassIsFoundByTrimmedCaseInsensitiveNameAndCreated()
        {
            PRISATRORegisterClass.RegisterClass(typeof(RegisteredSample), "OxTestSample");
            try
            {
                Assert.True(PRISATRORegisterClass.IsRegister("  oxtestsample "));
                Assert.IsType<RegisteredSample>(PRISATRORegisterClass.CreateClassRef("OXTESTSAMPLE"));
                Assert.Throws<PRISATROArgumentException>(() => PRISATRORegisterClass.RegisterClass(typeof(RegisteredSample), "oxTestSample"));
            }
            finally
            {
                PRISATRORegisterClass.UnRegisterClass("OxTestSample");
            }
            Assert.Throws<NoRegistryInfosClassException>(() => PRISATRORegisterClass.CreateClassRef("OxTestSample"));
        }
    }

    public class LockRemoteInstanceTests
    {
        [Fact]
        public void NamedLockIsHeldByOneManagerUntilUnlocked()
        {
            object owner1 = new object(), owner2 = new object();
            Guid context = Guid.NewGuid();
            string name = "ox-test-" + Guid.NewGuid();
            IITCManagerLockRemoteInstance first = ManagerLogRemoteInstance.NewManager(owner1);
            IITCManagerLockRemoteInstance second = ManagerLogRemoteInstance.NewManager(owner2);
            try
            {
                Assert.True(first.LockRemoteInstance(owner1, context, name));
                Assert.True(first.IsLock(owner1, name));
                Assert.False(second.LockRemoteInstance(owner2, context, name));
                Assert.Throws<DuplicateLockInstanceException>(() => first.LockRemoteInstance(owner1, context, name));
                Assert.Throws<UnauthorizedLockException>(() => first.IsLock(owner2, name));
                first.UnLockRemoteInstance(owner1, name);
                Assert.True(second.LockRemoteInstance(owner2, context, name));
            }
            finally
            {
                second.UnLockAll(owner2);
                first.Dispose(owner1);
                second.Dispose(owner2);
            }
        }
    }

    public sealed class EchoService : PRISATROService
    {
        public string Name { get { return InfosElement.Name; } }
    }

    public class SoaFactoryServicesTests
    {
        private sealed class Infos : IITCInfosService, IITCInfosFactoryServices
        {
            public string Name { get; set; }
            public string ClassFullName { get; set; }
            public bool IsPersistant { get; set; }
            public string NameFactoryServices { get; set; }
        }

        private sealed class Collection<T> : List<T>, IITCInfosElementCollection<T> where T : IITCInfosElement
        {
            public T GetElementByKey(string key)
            {
                return Find(e => FactoryServicesUtils.GetKey(e.Name) == key);
            }
        }

        private sealed class Environment : IITCInfosSOAEnvironnement
        {
            public string Name { get { return "Test"; } }
            public string ClassFullName { get { return null; } }
            public bool IsPersistant { get { return true; } }
            public IITCInfosElementCollection<IITCInfosFactoryServices> InfosFactories { get; set; }
            public IITCInfosElementCollection<IITCInfosService> InfosServices { get; set; }
        }

        [Fact]
        public void ServiceIsCreatedByTheFactoryItsConfigurationNames()
        {
            var factories = new Collection<IITCInfosFactoryServices>
            {
                new Infos { Name = "Default", ClassFullName = "Ox.Framework.Sys.PRISATROFactoryServices.Classes.DefautFactoryServices, Ox", IsPersistant = true },
            };
            var services = new Collection<IITCInfosService>
            {
                new Infos { Name = "Echo", ClassFullName = typeof(EchoService).AssemblyQualifiedName, NameFactoryServices = "Default" },
            };
            PRISATROProviderFactoryServices.Init(new Environment { InfosFactories = factories, InfosServices = services });

            EchoService echo = Assert.IsType<EchoService>(PRISATROProviderFactoryServices.Service("echo"));
            Assert.Equal("Echo", echo.Name);
            Assert.NotNull(echo.Owner);
            Assert.Throws<ServiceNoFoundException>(() => PRISATROProviderFactoryServices.Service("Unknown"));
        }
    }

    public class InfosAssemblyTests
    {
        [Fact]
        public void AnInstanceDiffersFromNull()
        {
            PRISATROInfosAssembly infos = new PRISATROInfosAssembly(typeof(PRISATROInfosAssembly).Assembly);

            Assert.True(infos != null);
            Assert.False(null == infos);
        }
    }
}
