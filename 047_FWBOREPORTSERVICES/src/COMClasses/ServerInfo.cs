/*
 * COM-visible holder of seven string properties for license type, features, edition name, edition,
 * version, build and expiration; nothing here parses or checks them, so versions and expiration
 * stay as plain text.
 */
using System;
using System.Runtime.InteropServices;

namespace FWBO_REPORTSERVICES.COMClasses
{
    [ComVisible(true)]
    [Guid("66417E5B-31DB-4FA6-9E38-D88169BFFF36")]
    [ClassInterface(ClassInterfaceType.None)]
    class ServerInfo : FWBO_REPORTSERVICES.Interfaces.IServerInfo
    {

        public string licenseType { get; set; }
        public string features { get; set; }
        public string editionName { get; set; }
        public string edition { get; set; }
        public string version { get; set; }
        public string build { get; set; }
        public string expiration { get; set; }
    }
}
