// Written from the callers in this part (the original file is missing): the base of the entity
// validators. A validator runs its list of rules on the entity; each rule adds its messages to the
// same result.
using System;
using System.Collections.Generic;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.ModelException;

namespace Ox.Sys.JalsaLio
{
    /// <summary>The status codes the validators give to a failed rule.</summary>
    public static class StatusCode
    {
        /// <summary>A field is missing or out of its limits (an error).</summary>
        public const int FieldMissing = Network.StatusCodeHelper.Error;
    }

    /// <summary>A rule of a validator: checks the entity and adds its messages to the result.</summary>
    public delegate void ValidateHandler<T, R>(T entity, R result);

    /// <summary>The rules of a validator, in the order they run.</summary>
    public class EntityValidateHandlers<T> : List<ValidateHandler<T, ResultService>>
    {
        public EntityValidateHandlers()
        {
        }

        public EntityValidateHandlers(params ValidateHandler<T, ResultService>[] handlers)
            : base(handlers)
        {
        }
    }

    /// <summary>A validator of the entities of type T.</summary>
    public abstract class AbstractServiceValidatorBase<T> : IServiceValidator
    {
        /// <summary>The rules of the validator.</summary>
        protected abstract EntityValidateHandlers<T> ValidateHandlers { get; }

        /// <summary>Whether the first rule that gives an error stops the others.</summary>
        public virtual bool BreakIsError
        {
            get { return false; }
        }

        /// <summary>Runs the rules on the entity.</summary>
        public IResult Validate(object instance)
        {
            if (instance == null)
                throw new OxArgumentNullException("instance");
            if (!(instance is T))
                throw new OxArgumentException(instance.GetType().FullName + " is not a " + typeof(T).FullName);
            ResultService result = new ResultService();
            foreach (ValidateHandler<T, ResultService> handler in ValidateHandlers)
            {
                handler((T)instance, result);
                if (BreakIsError && result.IsError)
                    break;
            }
            return result;
        }

        /// <summary>Whether the described values are entities of type T.</summary>
        public bool CanValidate(IServicePropertyInfos propertyInfos)
        {
            return propertyInfos != null && propertyInfos.TypeOfValue != null && typeof(T).IsAssignableFrom(propertyInfos.TypeOfValue);
        }

        public IResult Validate(IServicePropertyInfos propertyInfos, object value)
        {
            return Validate(value);
        }
    }
}
