/*
 * Describes an extended-attribute subtype row, tied to its parent type through the 16-bit IdTipo.
 */
using System;

namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
    public interface IAttributiEstesiSottoTipoContract
    {
        int Id { get; set; }
        Int16 IdTipo { get; set; }
        string Descrizione { get; set; }
        Int16 FlagPreferito { get; set; }
        Byte FlagVisibile { get; set; }
    }
}
