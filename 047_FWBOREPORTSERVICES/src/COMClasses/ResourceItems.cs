using System;
using System.Runtime.InteropServices;

namespace FWBO_REPORTSERVICES.COMClasses
{
    // COM holders of the folder, file and JDBC data source payloads (missing from the sources),
    // exposed through IFolder, IFile and IJdbcDataSource like the other result classes here.

    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    class Folder : Interfaces.IFolder
    {
        public int version { get; set; }
        public int permissionMask { get; set; }
        public string creationDate { get; set; }
        public string updateDate { get; set; }
        public string label { get; set; }
        public string description { get; set; }
        public string uri { get; set; }
    }

    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    class File : Interfaces.IFile
    {
        public int version { get; set; }
        public int permissionMask { get; set; }
        public string creationDate { get; set; }
        public string updateDate { get; set; }
        public string label { get; set; }
        public string description { get; set; }
        public string uri { get; set; }
        public string type { get; set; }
    }

    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    class JdbcDataSource : Interfaces.IJdbcDataSource
    {
        public int version { get; set; }
        public int permissionMask { get; set; }
        public string creationDate { get; set; }
        public string updateDate { get; set; }
        public string label { get; set; }
        public string description { get; set; }
        public string uri { get; set; }
        public string connectionUrl { get; set; }
        public string driverClass { get; set; }
        public string username { get; set; }
    }
}
