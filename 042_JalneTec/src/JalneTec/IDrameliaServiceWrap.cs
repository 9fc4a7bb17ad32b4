namespace JalneTec
{
    /// <summary>
    /// Interfaccia per il wrapper del servizio Dramelia.
    /// Contiene tutti metodi per far comunicare il gestionale con il servizio Dramelia
    /// </summary>
    public interface IDrameliaServiceWrap
    {
        /// <summary>
        /// Returns a ServerResponse so the host can read the error flag, URL and messages after
        /// setup.
        /// </summary>
        ServerResponse Initialize(
            string codLingua,
            string companyCode,
            string connectionStringName,
            string permissionContext,
            string usr
        );

        void Terminate();

        AdvancedEntitySearchResult EntitySearch(
            string searchText,
            EntitySearchFilterType? entitySearchFilterType,
            bool? excludeCC
        );

        EntityProfileResult EntityProfile(
            string subjectId
        );
    }
}
