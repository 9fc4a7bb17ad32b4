/*
 * Maps a protocol and server environment pair to a resource provider whose ResourceManager reads
 * the generated resource class for that pair. _OxProxySRProvider builds its four providers when it
 * is constructed and returns those same objects from GetSRProvider, so every call for a given pair
 * yields one shared instance. It also frees them when disposed. _OxStaticProxySRProvider holds one
 * process-wide _OxProxySRProvider and forwards every lookup to it. It reports itself as a static,
 * reusable singleton, while the inner proxy reports the opposite.
 */
using Ox.Framework.Sys;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.PRISATROReflection;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.ComposantModel;
using Ox.Sys.JalsaLio.Contracts;
using System;
using System.Resources;
using System.Runtime.InteropServices;

namespace Ox.InternalConstants.Resources
{
    #region _OxProxySRProvider

    [Guid("A5ED78A1-B610-4A1F-A6F1-BACE3797486B")]
    internal sealed class _OxProxySRProvider : AbstractIdGuid<IOxProxySRProvider>, IOxProxySRProvider
    {
        #region Dispose

        /// <summary>
        /// Each field is passed by ref so the helper can clear it. The finally block runs base
        /// disposal even if freeing one provider throws.
        /// </summary>
        protected override void ExpliciteDispose()
        {
            try
            {
                ClassUtils.FreeAndNull<SRProvider_REST_PROD>(ref _SRProvider_REST_PROD);
                ClassUtils.FreeAndNull<SRProvider_REST_SANDBOX>(ref _SRProvider_REST_SANDBOX);
                ClassUtils.FreeAndNull<SRProvider_SOAP_PROD>(ref _SRProvider_SOAP_PROD);
                ClassUtils.FreeAndNull<SRProvider_SOAP_SANDBOX>(ref _SRProvider_SOAP_SANDBOX);
            }
            finally
            {
                base.ExpliciteDispose();
            }
        }
        #endregion

        #region Field
        /// <summary>
        /// Created eagerly with the proxy and owned by it: GetSRProvider hands out these same
        /// references, and ExpliciteDispose frees them.
        /// </summary>
        private SRProvider_REST_PROD      _SRProvider_REST_PROD      = new SRProvider_REST_PROD();
        private SRProvider_REST_SANDBOX   _SRProvider_REST_SANDBOX   = new SRProvider_REST_SANDBOX();
        private SRProvider_SOAP_PROD      _SRProvider_SOAP_PROD      = new SRProvider_SOAP_PROD();
        private SRProvider_SOAP_SANDBOX   _SRProvider_SOAP_SANDBOX   = new SRProvider_SOAP_SANDBOX();
        #endregion

        #region Constructeur

        public _OxProxySRProvider()
        {
           
        }
        #endregion

        #region IOxProxySRProvider

        /// <summary>
        /// Only REST and SOAP against SandBox or Production have a table. Local, Unknown, Undefined
        /// and Assembly throw PRISATROException with "Unmanaged", and any other enum value throws with
        /// "Unknow".
        /// </summary>
        public IITCSRProvider GetSRProvider(OxProtocolType protocolType, OxEnvironmentServer environment)
        {
            // The protocol is switched on first, so Undefined or Assembly throws naming the
            // protocol whatever the environment is. For example, REST with Production returns
            // _SRProvider_REST_PROD, while SOAP with Local throws "Unmanaged :Local".
            switch (protocolType)
            {
                case OxProtocolType.Undefined:
                    throw new PRISATROException("Unmanaged :" + protocolType.ToString());
                case OxProtocolType.REST:
                    switch (environment)
                    {
                        case OxEnvironmentServer.Local:
                            throw new PRISATROException("Unmanaged :" + environment.ToString());
                        case OxEnvironmentServer.SandBox:
                            return _SRProvider_REST_SANDBOX;
                        case OxEnvironmentServer.Production:
                            return _SRProvider_REST_PROD;
                        case OxEnvironmentServer.Unknown:
                            throw new PRISATROException("Unmanaged :" + environment.ToString());
                        default:
                            throw new PRISATROException("Unknow :" + environment.ToString());
                    }
                case OxProtocolType.SOAP:
                    switch (environment)
                    {
                        case OxEnvironmentServer.Local:
                            throw new PRISATROException("Unmanaged :" + environment.ToString());
                        case OxEnvironmentServer.SandBox:
                            return _SRProvider_SOAP_SANDBOX;
                        case OxEnvironmentServer.Production:
                            return _SRProvider_SOAP_PROD;
                        case OxEnvironmentServer.Unknown:
                            throw new PRISATROException("Unmanaged :" + environment.ToString());
                        default:
                            throw new PRISATROException("Unknow :" + environment.ToString());
                    }
                case OxProtocolType.Assembly:
                    throw new PRISATROException("Unmanaged :" + protocolType.ToString());
                default:
                    throw new PRISATROException("Unknow :" + protocolType.ToString());
            }
            
        }

        #endregion

        #region Composant

        /// <summary>
        /// The four nested providers differ only in which generated resource class SR reads. That
        /// class builds its ResourceManager on first access and caches it in a static field, so
        /// every instance of a given provider shares one manager.
        /// </summary>
        private sealed class SRProvider_REST_PROD : PRISATROAbstractSRProvider
        {
            public SRProvider_REST_PROD() { }

            public override ResourceManager SR
            {
                get { return SR_REST_PROD.ResourceManager; }
            }
        }


        private sealed class SRProvider_REST_SANDBOX : PRISATROAbstractSRProvider
        {
            public SRProvider_REST_SANDBOX() { }

            public override ResourceManager SR
            {
                get { return SR_REST_SANDBOX.ResourceManager; }
            }
        }

        private sealed class SRProvider_SOAP_PROD : PRISATROAbstractSRProvider
        {
            public SRProvider_SOAP_PROD() { }

            public override ResourceManager SR
            {
                get { return SR_SOAP_PROD.ResourceManager; }
            }
        }
 

        private sealed class SRProvider_SOAP_SANDBOX : PRISATROAbstractSRProvider
        {
            public SRProvider_SOAP_SANDBOX() { }

            public override ResourceManager SR
            {
                get { return SR_SOAP_SANDBOX.ResourceManager; }
            }
        }

        #endregion

        #region IITCSingleton

        /// <summary>
        /// None and not reusable, in contrast with the static wrapper below, which reports Static
        /// and reusable.
        /// </summary>
        public ReferenceInstanceClassType ReferenceType
        {
            get { return ReferenceInstanceClassType.None;  }
        }

        public bool IsReusable
        {
            get { return false; }
        }

        #endregion
    }

    /// <summary>
    /// Stateless facade over a single shared _OxProxySRProvider, so any number of wrapper instances
    /// resolve to the same four providers.
    /// </summary>
    [Guid("55CE51D9-A75E-463F-AD7D-31D03EE7A5D5")]
    internal sealed class _OxStaticProxySRProvider : AbstractIdGuid<IOxProxySRProvider>, IOxProxySRProvider
    {
        #region Constructeur

        public _OxStaticProxySRProvider()
        {

        }

        internal static _OxProxySRProvider ProxySRProvider
        {
            get { return _ProxySRProvider; }
        }
        /// <summary>
        /// Initialised once with the type. This class never disposes it, so the providers it hands
        /// out stay alive for the process.
        /// </summary>
        private static readonly _OxProxySRProvider _ProxySRProvider = new _OxProxySRProvider();
        #endregion

        #region IOxProxySRProvider

        public IITCSRProvider GetSRProvider(OxProtocolType protocolType, OxEnvironmentServer environment)
        {
            // Pure delegation: it returns the same shared instances and throws the same
            // PRISATROException cases as _OxProxySRProvider.GetSRProvider.
            return _ProxySRProvider.GetSRProvider(protocolType, environment);
        }
        #endregion

        #region IITCSingleton

        public ReferenceInstanceClassType ReferenceType
        {
            // Static and reusable because the only state is the shared static proxy, not anything
            // held per instance.
            get { return ReferenceInstanceClassType.Static; }
        }

        public bool IsReusable
        {
            get { return true; }
        }

        #endregion
    }

    #endregion
}
