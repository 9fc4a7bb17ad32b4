using System;
using System.ComponentModel;
using System.Reflection;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.Entity
{
    /// <summary>
    /// Description d'un membre
    /// </summary>
    public interface IDescriptionMember : IDisposable, IEquatable<string>
    {
        /// <summary>
        /// Description du type déclarant le membre
        /// </summary>
        IDescriptionType DeclaringDescriptionType { get; }

        /// <summary>
        /// Type de membre
        /// </summary>
        DescriptionMemberType MemberType { get; }

        /// <summary>
        /// Informations de réflexion sur le membre
        /// </summary>
        MemberInfo MemberInfos { get; }

        /// <summary>
        /// Convertisseur du membre
        /// </summary>
        TypeConverter Converter { get; }

        /// <summary>
        /// Vrai si le membre peut être converti
        /// </summary>
        bool CanConvert { get; }

        /// <summary>
        /// Informations sur la propriété
        /// </summary>
        IServicePropertyInfos Infos { get; }

        /// <summary>
        /// Validateur du membre
        /// </summary>
        IServiceValidator Validator { get; }

        /// <summary>
        /// Vrai si le membre peut être validé
        /// </summary>
        bool CanValidate { get; }

        /// <summary>
        /// Valider le membre sur l'instance
        /// </summary>
        /// <param name="instance"></param>
        /// <returns></returns>
        IResult Validate(object instance);
    }
}
