// Test helper: the metadata of the FW entities the tests use, on the session of the CO tests
// (CoSession): their biz, properties and columns, and the range of values of the Polyedro
// services (PolyedroWSTypeFW) that validates PolyedroWSFW.Idservizio.
using System.Linq;
using ModuleCO.Tests;

namespace ModuleFW.Tests
{
    public static class FwSession
    {
        private static readonly string[] PolyedroProperties =
        {
            "*Idservizio:System.Int16:FW90_IDSERVIZIO", "Descrizione:System.String:FW90_DESCRIZIONE", "Url:System.String:FW90_URL",
            "Userauth:System.String:FW90_USERAUTH", "Pwdauth:System.String:FW90_PWDAUTH", "Sqlserver:System.String:FW90_SQLSERVER",
            "Sqldatabase:System.String:FW90_SQLDATABASE", "Ipdispatcher:System.String:FW90_IPDISPATCHER",
            "Raggruppamento:System.String:FW90_RAGGRUPPAMENTO", "Vocemenu:System.String:FW90_VOCEMENU", "Sigla:System.String:FW90_SIGLA",
            "Idproceduratp:System.Int32:FW90_IDPROCEDURATP", "FlgAttivo:System.Byte:FW90_FLGATTIVO", "IndModavvio:System.Byte:FW90_INDMODAVVIO"
        };

        /// <summary>The columns of the service rows answered for FW90_TPSERVICES.</summary>
        public static readonly object[] ServiceColumns =
        {
            "Idservizio:Int16", "Descrizione", "Url", "Userauth", "Pwdauth", "Sqlserver", "Sqldatabase", "Ipdispatcher",
            "Raggruppamento", "Vocemenu", "Sigla", "Idproceduratp:Int32", "FlgAttivo:Byte", "IndModavvio:Byte"
        };

        /// <summary>The Polyedro services (FW90_TPSERVICES) and their biz.</summary>
        public static CoSession PolyedroServices(this CoSession session)
        {
            return session
                .Biz("PolyedroWSFWBiz", "PolyedroWSFW", "FW_TabelleModulo")
                .Entity("PolyedroWSFW", "PolyedroWSFWBiz", "FW90_TPSERVICES", PolyedroProperties);
        }

        /// <summary>
        /// After Open: the properties of the services again, with the range of their id, and the
        /// range's six values.
        /// </summary>
        public static void PolyedroServiceRange()
        {
            var order = 0;
            var elements = PolyedroProperties.Select(p => p.Split(':')).Select(p => new object[]
            {
                "PolyedroWSFW", p[0].TrimStart('*'), p[1], p[0].StartsWith("*"), ++order, p[0].StartsWith("*"), false, false, null,
                p[0] == "*Idservizio" ? "PolyedroWSTypeFW" : null
            }).ToArray();
            FakeSql.Answer("FW_ENTITY_ELEMENT", new object[] { "EntityName", "PropertyName", "PropertyType", "IsEntityKey:Boolean", "NumOrder:Int32", "Mandatory:Boolean", "IsRemoved:Boolean", "IsDescription:Boolean", "MaxLength:Int32", "RangeName" }, elements);
            FakeSql.Answer("FW_META_RANGEVALUE", new object[] { "RangeName", "RangeBaseType:Int32", "IsRemoved:Boolean", "ComponentName" },
                new object[] { "PolyedroWSTypeFW", 1, false, "FW_TabelleModulo" });
            FakeSql.Answer("FW_META_RANGEVALUES", new object[] { "RangeName", "Code", "Value", "Description" },
                Enumerable.Range(1, 6).Select(i => new object[] { "PolyedroWSTypeFW", i.ToString(), i.ToString(), null }).ToArray());
        }
    }
}
