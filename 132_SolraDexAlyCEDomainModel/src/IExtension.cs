namespace SolraDex.AlyCE.DomainModel
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;

    /// <summary>
    ///  Specifica l'interfaccia di base di estensione informativa.
    /// </summary>
    public interface IExtension 
        : INotifyPropertyChanged
    {
        /// <summary>
        /// Ottiene o imposta i valori delle proprietà di estensione informativa specificate.
        /// </summary>
        /// <param name="key">Il nome della proprietà da restituire.</param>
        /// <returns>Il valore della proprietà indicata.</returns>
        object this[string key] { get; set; }

        /// <summary>
        /// Ottiene o imposta le proprietà di estensione informativa che hanno entities in relazione da sincronizzare.
        /// </summary>
        [Obsolete("Non deve MAI essere usata come contenitore generico di BaseEntity da popolare programmaticamente")]
        IDictionary<string, BaseEntity> Externals { get; }
    }
}
