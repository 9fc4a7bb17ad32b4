using System.Collections.Generic;

namespace PELTEVIK.Models.ImportCO
{
    /// <summary>
    /// A stock item is either written or deleted, according to OperationType.
    /// </summary>
    public interface IStockItemDTO
    {
        /// <summary>
        /// Proprietà che indica il tipo di operazione (di scrittura o di cancellazione)
        /// </summary>
        ImportOperationType OperationType { get;}
    }

    /// <summary>
    /// Interfaccia che verifica che l'oggetto abbia al proprio interno una proprietà <see cref="stockItems"/> di tipo <see cref="List{T}"/> di generici di tipo T
    /// </summary>
    /// <typeparam name="T">Generico per la lista di oggetti
    /// </typeparam>
    public interface IStockItemListDTO<T>
    {
        /// <summary>
        /// The lowercase name is part of the contract for implementers.
        /// </summary>
        List<T> stockItems { get; set; }
    }

}
