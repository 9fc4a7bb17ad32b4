/*
 * Declares progress contracts in which each element exposes an ImportOperationType and each list
 * exposes a settable List<T> named progressElements.
 */
using System.Collections.Generic;

namespace PELTEVIK.Models.ImportCO
{
    public interface IProgressElementsDTO
    {
        ImportOperationType OperationType { get;}
    }

    public interface IProgressElementsListDTO<T>
    {
        List<T> progressElements { get; set; }
    }

}
