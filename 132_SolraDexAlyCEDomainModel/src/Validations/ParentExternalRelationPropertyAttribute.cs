using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.ExceptionHandling.Exceptions;

namespace SolraDex.AlyCE.DomainModel.Validations
{
    /// <summary>
    /// Questo attributo di validazione controlla che i campi specificati della relazione esterna di una entità abbiano lo
    /// stesso valore dei campi dell'entità stessa.
    /// </summary>
    public class ParentExternalRelationPropertyAttribute : AlyCEPropertyValidationAttribute
    {
        readonly string _parentPropertyName;
        readonly string[] _parentFields;
        readonly string[] _childFields;

        /// <summary>
        /// Costruttore
        /// </summary>
        /// <param name="parentPropertyName">Nome della proprietà genitore che determina la relaizone con l'entita' figlio</param>
        /// <param name="parentFields">Dataset of string con campi del padre che devono essere ereditati</param>
        /// <param name="childFields">Dataset of string con campi del figlio che devono ereditare i valori</param>
        public ParentExternalRelationPropertyAttribute(string parentPropertyName, string[] parentFields, string[] childFields)
        {
            this._parentPropertyName = parentPropertyName;
            this._parentFields = parentFields;
            this._childFields = childFields;
        }

        protected override bool IsPropertyValid(object value, ValidationContext validationContext)
        {
            // The parent entity is read through a property of the instance's parent, so the
            // instance must have a parent exposing that property.
            IEntity parentEntity = (IEntity)((IEntity)validationContext.ObjectInstance).ParentEntity.GetPropertyValue(this._parentPropertyName);
            IEntity sourceEntity = (IEntity)value;

            // Fields are paired by index; childFields must be at least as long as parentFields.
            for (int i = 0; i < this._parentFields.Length; i++)
            {
                // object.Equals compares boxed values by value, so 5 and 5 match but an int 5 and
                // a long 5 do not.
                if (!object.Equals(parentEntity.GetPropertyValue(this._parentFields[i]), sourceEntity.GetPropertyValue(this._childFields[i])))
                    return false;
            }

            return true;
        }

        public override SolraDex.AlyCE.Common.Messages.MessageCodes ValidationCode
        {
            get { return Common.Messages.MessageCodes.InvalidEntityGraph; }
        }
    }
}
