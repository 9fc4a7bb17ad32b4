// Written from the callers in this part (the original file is missing).
using System;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.ModelException;

namespace Ox.Sys.JalsaLio
{
    /// <summary>The validator of the entity (an IServiceValidator class).</summary>
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Interface | AttributeTargets.Property | AttributeTargets.Field, AllowMultiple = false, Inherited = true)]
    public sealed class ServiceValidatorAttribute : OxBaseAttribute
    {
        private readonly Type typeOfValidator;

        public ServiceValidatorAttribute(Type typeOfValidator)
        {
            if (typeOfValidator == null)
                throw new OxArgumentNullException("typeOfValidator");
            if (!typeof(IServiceValidator).IsAssignableFrom(typeOfValidator))
                throw new OxArgumentException(typeOfValidator.FullName + " is not an IServiceValidator");
            this.typeOfValidator = typeOfValidator;
        }

        public Type TypeOfValidator { get { return typeOfValidator; } }

        /// <summary>A new instance of the validator.</summary>
        public IServiceValidator ValidatorInstance
        {
            get { return (IServiceValidator)ClassUtils.NewInstance(typeOfValidator, true); }
        }
    }
}
