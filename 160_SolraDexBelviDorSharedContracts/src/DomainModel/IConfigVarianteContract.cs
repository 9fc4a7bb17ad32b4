/*
 * Describes one variant-code segment configuration; ICloneable lets callers copy it before
 * changing the settable flags.
 */
using System;

namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
    public interface IConfigVarianteContract : ICloneable
    {
        String CodiceVariante { get; }
        String Descrizione { get; }
        int TypeIndex { get; }
        int Size { get; }
        int Numint { get; }
        int Numdec { get; }
        bool Automatica { get; }
        bool RichiestaConferma { get; }
        bool AperturaOpzioniGesColl { get; }
        /// <summary>
        /// Members from here down are settable, so their values can change after loading, unlike
        /// the read-only layout fields above.
        /// </summary>
        bool HaveRaggruppamento { get; set; }
        String CodiceRaggruppamento { get; set; }
        bool IsMandatory { get; set; }
        bool HaveDefaultValue { get; set; }
        String DefaultValue { get; set; }
        bool RiservataPerConfigurazione { get; set; }
        bool Enabled { get; set; }
    }
}
