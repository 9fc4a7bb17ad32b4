/*
 * Holds string constants for the module, all internal and so visible only within this assembly.
 * PhParams lists placeholder tokens wrapped in << and >>, and PhValue lists the same names bare.
 * ApplicationName and ApplicationDescription hold display texts. Being const, each value is copied
 * into the code that uses it at build time, so changing one needs that code rebuilt.
 */
namespace SolraDex.Alyante.Biz.FW_TabelleModulo
{
    /// <summary>
    /// Each token is the bare PhValue text of the same member wrapped in &lt;&lt; and &gt;&gt;. For
    /// example, GrpCod gives &lt;&lt;GRP_COD&gt;&gt; here and GRP_COD there, so changing one side
    /// means changing the other to keep them paired.
    /// </summary>
    internal static class PhParams
    {
        public const string DateIns = "<<DATE_INS>>";
        public const string TimeIns = "<<TIME_INS>>";
        /// <summary>
        /// DateElab and TimeElab exist only here; PhValue has no matching entry for them.
        /// </summary>
        public const string DateElab = "<<DATE_ELAB>>";
        public const string TimeElab = "<<TIME_ELAB>>";
        public const string GrpCod = "<<GRP_COD>>";
        public const string UsrCod = "<<USR_COD>>";
        public const string AppVer = "<<APP_VER>>";
        public const string AppName = "<<APP_NAME>>";
        public const string AppDes = "<<APP_DES>>";
        public const string PcName = "<<PC_NAME>>";
        public const string IpAddress = "<<IP_ADDRESS>>";
        public const string Server = "<<SERVER>>";
        public const string Database = "<<DATABASE>>";
        public const string PrivacCod = "<<PRIVAC_COD>>";
        public const string WinUser = "<<WIN_USER>>";
        public const string WinDomain = "<<WIN_DOMAIN>>";
        public const string IsAdmin = "<<IS_ADMIN>>";
        public const string EventDes = "<<EVENT_DES>>";
        public const string AzCod = "<<AZ_COD>>";
        public const string AzDes = "<<AZ_DES>>";
        public const string CliCod = "<<CLI_COD>>";
        public const string CliDes = "<<CLI_DES>>";
        public const string ForCod = "<<FOR_COD>>";
        public const string ForDes = "<<FOR_DES>>";
        public const string ArtCod = "<<ART_COD>>";
        public const string VarCod = "<<VAR_COD>>";
        public const string ArtVarDes = "<<ARTVAR_DES>>";
        public const string NumRegCod = "<<NUMREG_COD>>";
        public const string CodiceDoc = "<<CODICE_DOC>>";
        public const string NumDoc = "<<NUM_DOC>>";
        public const string SezDoc = "<<SEZ_DOC>>";
        public const string DataDoc = "<<DATA_DOC>>";
        public const string BisDoc = "<<BIS_DOC>>";
        public const string SysGrp = "<<SYS_GRP>>";
        public const string SysUsr = "<<SYS_USR>>";
        /// <summary>
        /// The token is IDVOCETS with no underscore, unlike most others, and PhValue spells it the
        /// same way.
        /// </summary>
        public const string IdVoceTs = "<<IDVOCETS>>";
        public const string DataScad = "<<DATA_SCAD>>";
    }

    /// <summary>
    /// Holds 35 entries: the 37 PhParams members minus DateElab and TimeElab.
    /// </summary>
    internal static class PhValue
    {
        public const string DateIns = "DATE_INS";
        public const string TimeIns = "TIME_INS";
        public const string GrpCod = "GRP_COD";
        public const string UsrCod = "USR_COD";
        public const string AppVer = "APP_VER";
        public const string AppName = "APP_NAME";
        public const string AppDes = "APP_DES";
        public const string PcName = "PC_NAME";
        public const string IpAddress = "IP_ADDRESS";
        public const string Server = "SERVER";
        public const string Database = "DATABASE";
        public const string PrivacCod = "PRIVAC_COD";
        public const string WinUser = "WIN_USER";
        public const string WinDomain = "WIN_DOMAIN";
        public const string IsAdmin = "IS_ADMIN";
        public const string EventDes = "EVENT_DES";
        public const string AzCod = "AZ_COD";
        public const string AzDes = "AZ_DES";
        public const string CliCod = "CLI_COD";
        public const string CliDes = "CLI_DES";
        public const string ForCod = "FOR_COD";
        public const string ForDes = "FOR_DES";
        public const string ArtCod = "ART_COD";
        public const string VarCod = "VAR_COD";
        public const string ArtVarDes = "ARTVAR_DES";
        public const string NumRegCod = "NUMREG_COD";
        public const string CodiceDoc = "CODICE_DOC";
        public const string NumDoc = "NUM_DOC";
        public const string SezDoc = "SEZ_DOC";
        public const string DataDoc = "DATA_DOC";
        public const string BisDoc = "BIS_DOC";
        public const string SysGrp = "SYS_GRP";
        public const string SysUsr = "SYS_USR";
        public const string IdVoceTs = "IDVOCETS";
        public const string DataScad = "DATA_SCAD";
    }

    /// <summary>
    /// NotDefined has the same text as ApplicationDescription.NotDefined. Each other name has a
    /// counterpart in ApplicationDescription whose text adds one leading word.
    /// </summary>
    internal static class ApplicationName
    {
        public const string NotDefined = "Non definito";
        
        //Other
        public const string JalvotroEnterprise = "Jalvotro Enterprise";
        public const string JalvotroSprint = "Jalvotro Sprint";
    }

    /// <summary>
    /// Member names here carry a Ts prefix that ApplicationName lacks, so apart from NotDefined the
    /// two classes cannot be paired by identical member names.
    /// </summary>
    internal static class ApplicationDescription
    {
        public const string NotDefined = "Non definito";
        
        //Other
        public const string TsJalvotroEnterprise = "SolraDex Jalvotro Enterprise";
        public const string TsJalvotroSprint = "SolraDex Jalvotro Sprint";
    }
}
