// Written from the callers in this part (the original file is missing).
using System.Runtime.Remoting;

namespace Ox.Framework.Sys.PRISATRORemoting
{
    public static class PRISATRORemotingServicesHelper
    {
        /// <summary>Whether the object is a proxy to an object of another application domain.</summary>
        public static bool IsProxy(this object instance)
        {
            return instance != null && RemotingServices.IsTransparentProxy(instance);
        }

        /// <summary>
        /// Releases a local object (a proxy is only dropped: its object belongs to its own
        /// domain) and sets the reference to null.
        /// </summary>
        public static void FreeAndNull<T>(ref T instance)
        {
            if (!IsProxy(instance))
            {
                System.IDisposable disposable = instance as System.IDisposable;
                if (disposable != null)
                    disposable.Dispose();
            }
            instance = default(T);
        }
    
        /// <summary>Releases a local object (a proxy is left to its own domain).</summary>
        public static void FreeObject(object instance)
        {
            FreeAndNull(ref instance);
        }

        /// <summary>Stops serving to other domains the local object that was published to them.</summary>
        public static void FreeObjRefForProxy(object instance)
        {
            System.MarshalByRefObject mbr = instance as System.MarshalByRefObject;
            if (mbr != null && !IsProxy(mbr))
                RemotingServices.Disconnect(mbr);
        }

        /// <summary>Releases each object as FreeAndNull does.</summary>
        public static void FreeAll<T>(T[] instances)
        {
            if (instances == null)
                return;
            for (int i = 0; i < instances.Length; i++)
                FreeAndNull(ref instances[i]);
        }

        /// <summary>Stops serving to other domains the local objects that were published to them.</summary>
        public static void FreeAllObjRefForProxy<T>(T[] instances)
        {
            if (instances == null)
                return;
            foreach (T instance in instances)
            {
                System.MarshalByRefObject mbr = instance as System.MarshalByRefObject;
                if (mbr != null && !IsProxy(mbr))
                    RemotingServices.Disconnect(mbr);
            }
        }
    }
}
