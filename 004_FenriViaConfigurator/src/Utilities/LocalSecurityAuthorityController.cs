namespace FenriVia.Configurator.ViewModels.Support
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Runtime.InteropServices;
    using System.Security.Principal;

    /// <summary>
    /// Reads and grants the account rights (e.g. SeServiceLogonRight) of the local security
    /// authority (advapi32 LSA policy functions).
    /// </summary>
    public class LocalSecurityAuthorityController
    {
        private const int POLICY_LOOKUP_NAMES = 0x00000800;
        private const int POLICY_CREATE_ACCOUNT = 0x00000010;
        private const uint STATUS_OBJECT_NAME_NOT_FOUND = 0xC0000034;

        [StructLayout(LayoutKind.Sequential)]
        private struct LSA_UNICODE_STRING
        {
            public ushort Length;
            public ushort MaximumLength;
            public IntPtr Buffer;
        }

        [StructLayout(LayoutKind.Sequential)]
        private struct LSA_OBJECT_ATTRIBUTES
        {
            public int Length;
            public IntPtr RootDirectory;
            public IntPtr ObjectName;
            public int Attributes;
            public IntPtr SecurityDescriptor;
            public IntPtr SecurityQualityOfService;
        }

        [DllImport("advapi32.dll", PreserveSig = true)]
        private static extern uint LsaOpenPolicy(IntPtr systemName, ref LSA_OBJECT_ATTRIBUTES objectAttributes, int desiredAccess, out IntPtr policyHandle);

        [DllImport("advapi32.dll")]
        private static extern uint LsaEnumerateAccountRights(IntPtr policyHandle, byte[] accountSid, out IntPtr userRights, out uint countOfRights);

        [DllImport("advapi32.dll")]
        private static extern uint LsaAddAccountRights(IntPtr policyHandle, byte[] accountSid, LSA_UNICODE_STRING[] userRights, uint countOfRights);

        [DllImport("advapi32.dll")]
        private static extern uint LsaClose(IntPtr policyHandle);

        [DllImport("advapi32.dll")]
        private static extern uint LsaFreeMemory(IntPtr buffer);

        [DllImport("advapi32.dll")]
        private static extern int LsaNtStatusToWinError(uint status);

        public IList<string> GetRights(string accountName)
        {
            var rights = new List<string>();
            var sid = GetSid(accountName);
            var policy = OpenPolicy(POLICY_LOOKUP_NAMES);
            try
            {
                IntPtr buffer;
                uint count;
                var status = LsaEnumerateAccountRights(policy, sid, out buffer, out count);
                if (status == STATUS_OBJECT_NAME_NOT_FOUND)
                    return rights;
                Check(status);
                try
                {
                    var size = Marshal.SizeOf(typeof(LSA_UNICODE_STRING));
                    for (int i = 0; i < count; i++)
                    {
                        var item = (LSA_UNICODE_STRING)Marshal.PtrToStructure(new IntPtr(buffer.ToInt64() + i * size), typeof(LSA_UNICODE_STRING));
                        rights.Add(Marshal.PtrToStringUni(item.Buffer, item.Length / 2));
                    }
                }
                finally
                {
                    LsaFreeMemory(buffer);
                }
            }
            finally
            {
                LsaClose(policy);
            }
            return rights;
        }

        public void SetRight(string accountName, string privilegeName)
        {
            var sid = GetSid(accountName);
            var policy = OpenPolicy(POLICY_LOOKUP_NAMES | POLICY_CREATE_ACCOUNT);
            var name = Marshal.StringToHGlobalUni(privilegeName);
            try
            {
                var right = new LSA_UNICODE_STRING
                {
                    Buffer = name,
                    Length = (ushort)(privilegeName.Length * 2),
                    MaximumLength = (ushort)((privilegeName.Length + 1) * 2)
                };
                Check(LsaAddAccountRights(policy, sid, new[] { right }, 1));
            }
            finally
            {
                Marshal.FreeHGlobal(name);
                LsaClose(policy);
            }
        }

        private static byte[] GetSid(string accountName)
        {
            var sid = (SecurityIdentifier)new NTAccount(accountName).Translate(typeof(SecurityIdentifier));
            var bytes = new byte[sid.BinaryLength];
            sid.GetBinaryForm(bytes, 0);
            return bytes;
        }

        private static IntPtr OpenPolicy(int access)
        {
            var attributes = new LSA_OBJECT_ATTRIBUTES { Length = Marshal.SizeOf(typeof(LSA_OBJECT_ATTRIBUTES)) };
            IntPtr policy;
            Check(LsaOpenPolicy(IntPtr.Zero, ref attributes, access, out policy));
            return policy;
        }

        private static void Check(uint status)
        {
            if (status != 0)
                throw new Win32Exception(LsaNtStatusToWinError(status));
        }
    }
}
