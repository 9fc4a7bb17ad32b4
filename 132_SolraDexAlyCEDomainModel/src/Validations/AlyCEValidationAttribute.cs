/*
 * Base for the domain validation attributes. Both framework entry points lead into ValidateCore,
 * which accepts null while AllowsNull is true and otherwise calls the subclass's
 * IsValidImplementation. On a failure with a context, BuildAlyCEValidationResult looks up a
 * readable property description through the root entity's descriptor and lets the subclass shape
 * the message arguments. It then composes the text from the subclass's ValidationCode through the
 * session message composer.
 */
using System;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;

namespace SolraDex.AlyCE.DomainModel.Validations
{
    /// <summary>
    /// Implementa una validazione base da parte di Alyce da utilizzarsi per la proprietà di un entità
    /// </summary>
    public abstract class AlyCEValidationAttribute : ValidationAttribute
    {
        #region Constructors

        /// <summary>
        /// Costruttore
        /// </summary>
        protected AlyCEValidationAttribute()
        { }

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="errorMessage">Messaggio da passare se l'errore si genera</param>
        protected AlyCEValidationAttribute(string errorMessage) : base(errorMessage) { }

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="errorMessageAccessor">Metodo da richiamare per la gestione del messaggio. Utilizzato nell'internazionalizzazione del messaggio</param>
        protected AlyCEValidationAttribute(Func<string> errorMessageAccessor) : base(errorMessageAccessor) { }

        #endregion

        #region Implementation

        public abstract MessageCodes ValidationCode { get; }

        /// <summary>
        /// False unless a subclass sets it. It is copied into the result, so the failure can be
        /// reported as a warning instead of an error.
        /// </summary>
        public virtual bool IsWarning { get; protected set; }


        protected AlyCEValidationResult BuildAlyCEValidationResult(ValidationContext validationContext)
        {
            string[] memberNameArray = null;
            string[] messageArguments = null;
            // Without a member name no description is looked up, and both the member list and the
            // message arguments stay null.
            if (validationContext.MemberName != null)
            {
                string propName = validationContext.MemberName;
                string propDescr = validationContext.MemberName;

                // The descriptor is found by the root entity's type name, and the property is then
                // searched under the actual owning type, so a nested entity gets its own property
                // description. If any step finds nothing, the raw member name is used as the
                // description.
                var entity = validationContext.ObjectInstance as IEntity;
                if (entity != null)
                {
                    var rootEntity = entity.GetRootEntity();
                    IEntityDescriptor rootEntityDescriptor =
                        CallFindRootEntityDescriptor(rootEntity.GetType().Name);
                    if (rootEntityDescriptor != null)
                    {
                        IPropertyDescriptor ip = rootEntityDescriptor.FindPropertyDescriptor(validationContext.ObjectType.Name, validationContext.MemberName);

                        if (ip != null)
                        {
                            propName = validationContext.MemberName;
                            propDescr = ip.Descriptions.Description;
                        }
                    }
                }
                memberNameArray = new string[] { propName };
                messageArguments = GetMessageArguments(propDescr);
            }
            // The member name and the owning type name are passed as the property and entity codes
            // that identify where the failure happened.
            return new AlyCEValidationResult(this.ValidationCode, IsWarning, validationContext.MemberName, validationContext.ObjectType.Name, this.ComposeErrorMessage(messageArguments), memberNameArray);
        }

        protected virtual string[] GetMessageArguments(string propertyDescription)
        {
            return new string[] { propertyDescription };
        }

        protected string ComposeErrorMessage(params string[] args)
        {

            return SessionMessageComposer.Current.GetDescriptionFromCode((long)ValidationCode, args);

        }

        protected IEntityDescriptor CallFindRootEntityDescriptor(string entityRootName)
        {
            return DescriptorProvider.Instance.FindDescriptorsFromRootEntityName(entityRootName);
        }

        /// <summary>
        /// Called without a context, so on this path IsValidImplementation receives null for
        /// validationContext.
        /// </summary>
        public sealed override bool IsValid(object value)
        {
            return ValidateCore(value, null);
        }

        protected sealed override ValidationResult IsValid(object value, ValidationContext validationContext)
        {
            if (ValidateCore(value, validationContext))
            {
                return ValidationResult.Success;
            }

            return BuildAlyCEValidationResult(validationContext);
        }

        private bool ValidateCore(object value, ValidationContext validationContext)
        {
            // A null value never reaches IsValidImplementation while AllowsNull is true.
            // Subclasses need their own null handling only if they override AllowsNull to return
            // false.
            if (value == null && AllowsNull)
            {
                return true;
            }
            return IsValidImplementation(value, validationContext);
        }

        protected virtual bool AllowsNull { get { return true; } }

        #endregion



        protected abstract bool IsValidImplementation(object value,
            ValidationContext validationContext);
    }
}
