using System;
using System.ComponentModel;

namespace Ox.Sys.JalsaLio.Entity
{
    /// <summary>
    /// Description d'un type
    /// </summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public interface IDescriptionType : IDescriptionMember
    {
        /// <summary>
        /// Le type décrit
        /// </summary>
        Type TypeOf { get; }

        /// <summary>
        /// Le type sous-jacent
        /// </summary>
        Type UnderlyingType { get; }

        /// <summary>
        /// Vrai si le type est standard
        /// </summary>
        bool IsStandardType { get; }

        /// <summary>
        /// Vrai si le type est une entité
        /// </summary>
        bool IsEntity { get; }

        /// <summary>
        /// Version
        /// </summary>
        Version Vers { get; }

        /// <summary>
        /// Vrai si le type est un tableau
        /// </summary>
        bool IsArray { get; }

        /// <summary>
        /// Type des éléments
        /// </summary>
        Type ElementType { get; }

        /// <summary>
        /// Description du type des éléments
        /// </summary>
        IDescriptionType ElementDescriptionType { get; }

        /// <summary>
        /// Type sous-jacent des éléments
        /// </summary>
        Type UnderlyingElementType { get; }
    }
}
