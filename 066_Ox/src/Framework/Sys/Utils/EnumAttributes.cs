// Written from the callers in this part (the original file is missing): the texts and the
// provider of the enum members.
using System;
using Ox.Framework.Sys.Utils.Exceptions.Attributes;

namespace Ox.Framework.Sys.Utils
{
    /// <summary>The description of an enum member.</summary>
    [AttributeUsage(AttributeTargets.Field, AllowMultiple = false, Inherited = false)]
    public sealed class EnumDescriptionAttribute : PRISATROBaseAttribute
    {
        private readonly string description;

        public EnumDescriptionAttribute(string description)
        {
            this.description = description;
        }

        public string Description { get { return description; } }
    }

    /// <summary>The label of an enum member.</summary>
    [AttributeUsage(AttributeTargets.Field, AllowMultiple = false, Inherited = false)]
    public sealed class EnumLibelleAttribute : PRISATROBaseAttribute
    {
        private readonly string libelle;

        public EnumLibelleAttribute(string libelle)
        {
            this.libelle = libelle;
        }

        public string Libelle { get { return libelle; } }
    }

    /// <summary>
    /// Names the IITCProviderEnum type that gives the texts of an enum, by type or by full name.
    /// </summary>
    public abstract class AbstratEnumProviderAttribute : PRISATROBaseAttribute
    {
        private readonly Type typeProvider;

        protected AbstratEnumProviderAttribute(string in_FullNameType)
            : this(in_FullNameType, true)
        {
        }

        protected AbstratEnumProviderAttribute(string in_FullNameType, bool in_IgnoreCase)
        {
            if (STRUtils.IsNullOrWhiteSpace(in_FullNameType))
                throw ExceptionInvalideProvider("Provider type name not defined");
            typeProvider = TypeUtils.GetTypeCharge(in_FullNameType, false, in_IgnoreCase);
            if (typeProvider == null)
                throw ExceptionInvalideProvider("Provider type not found: " + in_FullNameType);
            CheckProvider(typeProvider);
        }

        protected AbstratEnumProviderAttribute(Type in_TypeProvider)
        {
            if (in_TypeProvider == null)
                throw ExceptionInvalideProvider("Provider type not defined");
            CheckProvider(in_TypeProvider);
            typeProvider = in_TypeProvider;
        }

        private void CheckProvider(Type type)
        {
            if (!typeof(IITCProviderEnum).IsAssignableFrom(type))
                throw ExceptionInvalideProvider(type.FullName + " does not implement IITCProviderEnum");
        }

        public Type TypeProvider { get { return typeProvider; } }

        public IITCProviderEnum NewProvider()
        {
            return (IITCProviderEnum)ClassUtils.NewInstance(typeProvider, true);
        }

        protected internal abstract Exception ExceptionInvalideProvider(string in_Message);
    }
}

namespace Ox.Framework.Sys.Utils.Exceptions.Attributes
{
    [Serializable]
    public class InvalideTypeEnumProviderDescriptionAttributeException : PRISATROAttributeException
    {
        public InvalideTypeEnumProviderDescriptionAttributeException()
        {
        }

        public InvalideTypeEnumProviderDescriptionAttributeException(string message)
            : base(message)
        {
        }

        public InvalideTypeEnumProviderDescriptionAttributeException(string message, Exception inner)
            : base(message, inner)
        {
        }

        protected InvalideTypeEnumProviderDescriptionAttributeException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
            : base(info, context)
        {
        }
    }
}
