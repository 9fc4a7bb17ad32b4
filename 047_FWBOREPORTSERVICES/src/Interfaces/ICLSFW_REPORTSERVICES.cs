/*
 * Dual COM interface for the report operations: InterfaceIsDual serves both IDispatch and vtable
 * callers, and the fixed DispIds 1 to 11 keep late-bound calls tied to the same members. Every
 * method except Initialize returns one of the IResponse interfaces that the response classes
 * implement.
 */
using System;
using System.Runtime.InteropServices;


namespace FWBO_REPORTSERVICES.Interfaces
{
    [ComVisible(true)]
    [Guid("E7A2C531-875C-4605-B987-0EC1A8A46DDE")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface ICLSFW_REPORTSERVICES
    {
        /// <summary>
        /// Takes the token and endpoint as strings; no other member takes connection arguments.
        /// </summary>
        [DispId(1)]
        void Initialize(string CurrentToken, string EndPoint);
        [DispId(2)]
        IResponseServerInfo Server_Info();
        [DispId(3)]
        IResponseMessage Crea_Datasource_Procedura(int id_proc, string pathToFolder, string name);
        /// <summary>
        /// When a COM caller omits dts_username or dts_password, each defaults to the literal
        /// string "None", not to null.
        /// </summary>
        [DispId(4)]
        IResponseMessage Upload_Datasource(string pathToFolder, string name, string description, string connectionUrl,
                                            string dts_username = "None", string dts_password = "None");
        [DispId(5)]
        IResponseMessage Upload_Resource(string pathToFolder, string sFileData, string name, string description, string fileType, string overwrite, string createFolders);
        /// <summary>
        /// The file data arrives as a string, and overwrite and createFolders are strings rather
        /// than booleans.
        /// </summary>
        [DispId(6)]
        IResponseMessage Upload_Report_Unit(string pathToFolder, string sFileData, string name, string description, string datasourceName, string overwrite, string createFolders);
        [DispId(7)]
        IResponseFolder Get_Folder_Resource(string resourcePath);
        [DispId(8)]
        IResponseMessage Delete_Resource(string resourcePath);
        [DispId(9)]
        IResponseFile Get_File_Resource(string resourcePath);
        [DispId(10)]
        IResponseJdbcDataSource Get_Jdbc_Datasource(string resourcePath);
        [DispId(11)]
        IResponseMessage GetEmptyReponseMessage();
    }
}
