using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Entity;
using System;
using System.Diagnostics.CodeAnalysis;

namespace Ox.Sys.JalsaLio.Helpers
{
    /// <summary>
    /// Helper de validation de service.
    /// </summary>
    [SuppressMessage("Microsoft.StyleCop.CSharp.ReadabilityRules", "SA1636:FileHeaderCopyrightTextMustMatch", Justification = "Reviewed. Suppression is OK here.")]
    public static class ServiceValidatorHelper
    {
        /// <summary>
        /// Récupère le validateur de service d'un type.
        /// </summary>
        public static IServiceValidator GetServiceValidator(Type type)
        {
            // A Type is a MemberInfo, so the validator attribute is read from the type itself.
            return ServicePropertyInfosHelper.GetValidatorClass(type);
        }

        /// <summary>
        /// Récupère le validateur de service d'un instance.
        /// </summary>
        public static IServiceValidator GetServiceValidator(object instance)
        {
            // instance must not be null; its runtime type is used, not the declared one.
            return GetServiceValidator(instance.GetType());
        }

        /// <summary>
        /// Validation de l'entité
        /// </summary>
        public static IResult ValidateEntity<T>(T entity) where T : IEntity
        {
            // The runtime type is described, so members of a derived entity are validated too.
            IDescriptionEntity entityDescription = ServicePropertyInfosHelper.GetDescriptionMemberEntity(entity.GetType());
            try
            {
                return entityDescription.Validate(entity);
            }
            finally
            {
                // The description is disposed even when validation throws, since it is built anew
                // for each call.
                entityDescription.Dispose();
            }
        }
    }
}
