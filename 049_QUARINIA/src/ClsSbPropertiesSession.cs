/*
 * Holds a session's connection strings and real-time flag for COM clients, with the DAL string
 * falling back to the .NET string when unset.
 */
using System;
using Newtonsoft.Json;
using System.Data.SqlClient;
using System.Runtime.InteropServices;

namespace QUARINIA
{
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [ProgId("QUARINIA.ClsSbPropertiesSession")]
    [Guid("CC30895B-EF56-4102-83E4-76D3F0469D24")]
    public class ClsSbPropertiesSession : IClsSbPropertiesSession
    {
        private string ConnDAL = "", ConnNET = "";
        public string ConnectionString { get; internal set; }
        public string ConnectionStringNET { get => ConnNET; internal set => ConnNET = value; }
        public string ConnectionStringDAL
        {
            // An empty DAL value returns ConnNET, so assigning "" restores the fallback; null is
            // not empty, so assigning null returns null.
            get => ConnDAL == "" ? ConnNET : ConnDAL;
            set => ConnDAL = value;
        }
        public bool IsRealTime { get; internal set; }
    }
}
