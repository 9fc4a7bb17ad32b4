using System;

namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
    /// <summary>
    /// Cloneable so each caller can fill Value and Evaluated on its own copy.
    /// </summary>
    public interface IConfigArticoloContract : ICloneable
    {
        String Descrizione { get; }
        decimal Size { get; }
        decimal AlignmentValue { get; }
        TrattamentoConfigurazione Trattamento { get; }
        decimal Progressivo { get; }
        /// <summary>
        /// Nullable and settable, so counter segments can record the last number used.
        /// </summary>
        decimal? UltimoProgressivo { get; set; }

        /// <summary>
        /// Valore dell'oggetto; vale la [Null] se non valorizzato.
        /// </summary>
        String Value { get; set; }

        /// <summary>
        /// Penultimo valore dell'oggetto; vale la [Null] se non valorizzato.
        /// </summary>
        String PreviousValue { get; set; }

        /// <summary>
        /// Indicazione che notifica se è stato valorizzato
        /// </summary>
        bool Evaluated { get; set; }

    }

    /// <summary>
    /// The order of members sets their numeric values; inserting one shifts the rest.
    /// </summary>
    public enum TrattamentoConfigurazione
    {
        Nessuno                ,
        CodificaDescrizioneVoci          ,
        ContatoreAutAssoluto   ,
        ContatoreAutRelativo,
        Contatore = 4,
        ContatoreAutomatico = 5,
        Voce = 6,
        LibraryAuto = 7,
        LibraryEsterno = 8,
        LibraryOnly = 9,
        SimpleAuto = 10      
    }

}
