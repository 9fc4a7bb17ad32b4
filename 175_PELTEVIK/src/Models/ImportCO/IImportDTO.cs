/*
 * Declares import DTO contracts in which each item exposes an ImportOperationType and each list
 * exposes its items as a non-generic IList.
 */
using System.Collections;

namespace PELTEVIK.Models.ImportCO
{
    public interface IImportDTO
    {
        ImportOperationType OperationType { get; }
    }

    public interface IImportListDTO
    {
        IList ImportList { get; }
    }

    public interface IImportListDTO<T> : IImportListDTO
        where T : IImportDTO
    {
        /// <summary>
        /// new hides the base IList property, so an implementer must supply both the typed list and
        /// the non-generic one.
        /// </summary>
        new System.Collections.Generic.List<T> ImportList
        {
            get;
        }
    }
}
