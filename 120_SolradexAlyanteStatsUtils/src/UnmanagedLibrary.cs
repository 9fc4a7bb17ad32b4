// Missing own code, written from its caller (119's TslibalStat): keeps a native library loaded
// (kernel32 LoadLibrary / FreeLibrary) for the life of the object. Windows only: elsewhere the
// constructor throws, and the caller reports the library as not found.
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;

namespace Solradex.Alyante.Stats.Utils
{
    public sealed class UnmanagedLibrary : IDisposable
    {
        [DllImport("kernel32", CharSet = CharSet.Unicode, SetLastError = true)]
        private static extern IntPtr LoadLibrary(string fileName);

        [DllImport("kernel32", SetLastError = true)]
        [return: MarshalAs(UnmanagedType.Bool)]
        private static extern bool FreeLibrary(IntPtr module);

        private IntPtr _module;

        public UnmanagedLibrary(string fileName)
        {
            _module = LoadLibrary(fileName);
            if (_module == IntPtr.Zero)
                throw new Win32Exception(Marshal.GetLastWin32Error(), "LoadLibrary " + fileName);
        }

        public void Dispose()
        {
            if (_module != IntPtr.Zero)
            {
                FreeLibrary(_module);
                _module = IntPtr.Zero;
            }
            GC.SuppressFinalize(this);
        }

        ~UnmanagedLibrary()
        {
            if (_module != IntPtr.Zero) FreeLibrary(_module);
        }
    }
}
