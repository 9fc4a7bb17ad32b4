/*
 * COM entry point for the search service. Initialize takes a language, company, connection-string
 * name, permission context and user and returns a bool. EntitySearch and EntityProfile return COM
 * response objects, and Terminate has no arguments or result.
 */
using System.Runtime.InteropServices;

namespace JalneTec
{
    [ComVisible(true)]
    [Guid("056a7b58-8ff6-4cc2-ad86-622ff5fa84fa")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IDrameliaServiceCom
    {
        [DispId(1)]
        bool Initialize(
            string codLingua,
            string companyCode,
            string connectionStringName,
            string permissionContext,
            string usr
        );

        [DispId(2)]
        void Terminate();

        /// <summary>
        /// The filter and excludeCC are plain values here, whereas IDrameliaService takes
        /// nullables.
        /// </summary>
        [DispId(3)]
        IEntitySearchResponseCom EntitySearch(
            string searchText,
            EntitySearchFilterTypeCom entitySearchFilterType,
            bool excludeCC
        );

        [DispId(4)]
        IEntityProfileResponseCom EntityProfile(
            string subjectId
        );
    }
}
