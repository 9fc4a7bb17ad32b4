namespace SolraDex.AlyCE.DomainModel
{
    /// <summary>
    /// Interfaccia relativa alle entity con capacità di definizione della operatività di mapping su ERP.
    /// </summary>
    public interface IEntityWithMappingCapabilities
    {
        /// <summary>
        /// Ottiene o imposta lo stato di mapping dell'entity corrente.
        /// </summary>
        bool IsInMapping { get; set; }
    }
}
