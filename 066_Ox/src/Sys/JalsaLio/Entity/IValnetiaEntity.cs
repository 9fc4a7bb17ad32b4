using System;

namespace Ox.Sys.JalsaLio.Entity
{
    /// <summary>
    /// Entité portant un identifiant interne
    /// </summary>
    public interface IValnetiaEntity : IEntity, IDisposable
    {
        /// <summary>
        /// Identifiant interne
        /// </summary>
        int? OxId { get; set; }
    }
}
