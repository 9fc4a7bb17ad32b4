/*
 * Lets a value row be read, written and validated by the property names of its attribute-type
 * configuration instead of by its fixed Alf/Num/Data/Note slots. The indexer first finds the
 * descriptor for the name in RootDescriptor, which is chosen by IdtipoCo5a. PropNameDb turns that
 * descriptor into a database column, DescriptorProvider.Instance maps the column back to a CLR
 * property, and reflection reads or writes it, with Convert.ChangeType converting values in the
 * current culture. Validation takes a separate route: GetFreeProperty finds the column's
 * descriptor under the parent entity's first free-extension relation, and
 * ValidatePropertyCustomWithDescriptor runs the mandatory, range and type checks against it.
 * RootDescriptor is cached on first use, so IdtipoCo5a must be set before then.
 */
using System.Collections.Generic;
using System;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.ComponentModel.DataAnnotations;
using System.Linq.Expressions;
using System.Diagnostics;

using SolraDex.Alyante.CO_Extendibility;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Common.Messages;

namespace SolraDex.Alyante.CO_Extendibility
{
    [System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
    [MetadataType(typeof(AttributiEstesiValoriCO_Validations))]
    public partial class AttributiEstesiValoriCO : BaseEntity, SolraDex.AlyCE.DomainModel.IExtension, System.ComponentModel.INotifyPropertyChanged, IExtensibleEntity, IEntityWithTypedKey<AttributiEstesiValoriCO.AttributiEstesiValoriCOKey>
    {
        /// <summary>
        /// Static and shared by all instances. It writes the warning and debug messages below, each
        /// guarded by an Is...Enabled check so no formatting work is done when that level is off.
        /// </summary>
        private static readonly ILogManager Logger = FrameworkServices.Logger;

        /// <summary>
        /// Holds navigation entities added through IExtensibleEntity.AddExternalEntity, keyed by
        /// navigation property name. The private setter lets only this class replace the dictionary
        /// itself.
        /// </summary>
        public IDictionary<string, BaseEntity> Externals { get; private set; }

        /// <summary>
        /// Called from the public constructor. Externals stays null until this runs.
        /// </summary>
        private void PartialConstructor()
        {
            // Every new instance gets a fresh key before any other member is touched. Equals and
            // GetHashCode depend on this Guid.
            Co5lGuid = Guid.NewGuid();
            Externals = new AttributiEstesiExternalList(this);
        }

        /// Gets or sets the property identified by its name.
        /// See IExtensibleEntity
        public object this[string propertyName]
        {
            // Returns null both for a name with no configuration (after a warning) and for a slot
            // holding null. Callers cannot tell the two cases apart from the result alone.
            get
            {
                PropertyInfo p = this.GetProperty(propertyName);
                if (p == null)
                {
                    if (Logger.IsWarnEnabled())
                        Logger.Warn("configurazione attributo esteso '{0}' non trovata: valore di ritorno = 'null'",
                            propertyName);
                    return null;
                }
                object value = p.GetValue(this, null);
                if (value == null)
                    return null;
                var entityDescriptor = RootDescriptor;

                // First cannot fail here, because GetProperty has just found this name in the same
                // collection through SingleOrDefault.
                var propertyDescriptor = entityDescriptor.Properties.First(pd => pd.PropertyName.Equals(propertyName));

                // The target type comes from the descriptor's SystemTypeName, not from the CLR
                // slot. For example, a Num slot holding 12.5m whose descriptor names System.Int32
                // comes back as the int 12, because Convert.ToInt32 rounds halves to even. If
                // Type.GetType cannot resolve the name it returns null, and GetNullableInfo then
                // throws ArgumentNullException.
                var type = Type.GetType(propertyDescriptor.PropertyDomainInfo.SystemTypeName);
                var typeNullable = GetNullableInfo(type);

                // The conversion parses and formats strings with CultureInfo.CurrentCulture. The
                // same stored text can therefore convert differently on threads with different
                // cultures.
                value = System.Convert.ChangeType(value, typeNullable, CultureInfo.CurrentCulture);

                // valore + convertito.
                return value;
            }
            // The conversion targets the CLR slot's own underlying type, not the descriptor's. For
            // example, the string "7" assigned to a name mapped on Num3 is stored as 7m. A value
            // that cannot convert throws from Convert.ChangeType before anything is stored.
            set
            {
                PropertyInfo p = this.GetProperty(propertyName);
                if (p == null)
                {
                    if (Logger.IsWarnEnabled())
                        Logger.Warn("configurazione attributo esteso '{0}' non trovata: valore di ritorno = 'null'",
                            propertyName);
                    return;
                }

                // A null value skips conversion and is written as is, which clears a nullable or
                // string slot.
                if (value != null)
                {
                    var typeNullable = GetNullableInfo(p.PropertyType);

                    value = System.Convert.ChangeType(value, typeNullable, CultureInfo.CurrentCulture);
                }

                // The old value is read through the getter, so it is converted to the descriptor's
                // type, while the new value was converted to the slot's type. The early return
                // happens only when these two objects are Object.Equals.
                var oldValue = this[propertyName];
                if (Object.Equals(value, oldValue))
                {
                    return;
                }
                
                // These events carry the configuration name. The slot's own setter, reached
                // through p.SetValue, raises a second changing/changed pair under the CLR name
                // whenever the stored value differs.
                OnPropertyChanging(propertyName);
                p.SetValue(this, value, null);
                OnPropertyChanged(propertyName);
            }
        }

        /// <summary>
        /// Works in two steps: configuration name to column through RootDescriptor, then column to
        /// property descriptor through DescriptorProvider.Instance. That descriptor's PropertyName
        /// is then looked up on this type, including non-public members. Returns null when either
        /// step finds nothing, but an empty or null name throws from PropNameDb.
        /// </summary>
        protected PropertyInfo GetProperty(string propertyName)
        {
            string propNameDb = PropNameDb(this.RootDescriptor, propertyName);
            if (string.IsNullOrEmpty(propNameDb))
                return null;

            IFullDescriptorProvider descriptors = DescriptorProvider.Instance;

            var propertyDescriptor = descriptors.GetPropertyDescriptorFromDbField(propNameDb);
            if (propertyDescriptor == null)
                return null;

            return this.GetType().GetProperty(propertyDescriptor.PropertyName, BindingFlags.Public | BindingFlags.Instance | BindingFlags.NonPublic);
        }

        /// <summary>
        /// Throws ArgumentNullException for a null descriptor or a null or empty name.
        /// SingleOrDefault throws InvalidOperationException if two descriptors share the name, and
        /// returns null when none matches.
        /// </summary>
        private static string PropNameDb(IEntityDescriptor entityDescriptor, string propertyName)
        {
            if (entityDescriptor == null)
                throw new ArgumentNullException("entityDescriptor");
            if (string.IsNullOrEmpty(propertyName))
                throw new ArgumentNullException("propertyName");

            IPropertyDescriptorCollection propertyDescriptors = entityDescriptor.Properties;
            IPropertyDescriptor pd = propertyDescriptors.SingleOrDefault(p => string.Equals(propertyName, p.PropertyName));

            if (pd != null)
            {
                // Checked only in debug builds. Every matched descriptor is expected to have a
                // database mapping, since its FieldName is read right after.
                Debug.Assert(pd.IsDBMapped);
                IPropertyDBMapDescriptor mdbd = pd.PropertyDBMapDescriptor;
                return mdbd.FieldName;
            }

            // A miss is logged at debug level only and returned as null, which GetProperty passes
            // on as a null PropertyInfo.
            if (Logger.IsDebugEnabled())
                Logger.Debug("propertyName not found: {0}", propertyName);

            return null;
        }

        /// <summary>
        /// Caches the configuration for this row's attribute type. Null means it has not been
        /// resolved yet.
        /// </summary>
        private IEntityDescriptor _rootDescriptor = null;
        protected internal IEntityDescriptor RootDescriptor
        {
            // Resolved from IdtipoCo5a on the first read and then kept for the instance's
            // lifetime. A later change of IdtipoCo5a through Tipo does not refresh it, so Tipo
            // must be set before the indexer, GetProperty or GetEntityDescriptor first runs. An
            // unknown id throws ArgumentException and caches nothing, so the next read tries
            // again.
            get
            {
                if (_rootDescriptor != null)
                    return _rootDescriptor;

                IDescriptorProvider provider = FrameworkServices.DescriptorProvider;

                var entityDescriptor = provider.FindDescriptorsFromAttributiEstesiTipo(this.IdtipoCo5a);
                if (entityDescriptor == null)
                {
                    var msg = string.Format("descriptor not found for attributo Esteso with IdtipoCo5a = '{0}'", this.IdtipoCo5a);
                    throw new ArgumentException(msg);
                }
                _rootDescriptor = entityDescriptor;
                return _rootDescriptor;
            }
        }

        /// <summary>
        /// Strips Nullable&lt;T&gt; because Convert.ChangeType cannot target a Nullable type. For
        /// example, int? gives int, while string or decimal are returned unchanged.
        /// </summary>
        private Type GetNullableInfo(Type type)
        {
            if (type == null) throw new ArgumentNullException("type");

            return type.IsGenericType && type.GetGenericTypeDefinition() == typeof(Nullable<>) ?
                Nullable.GetUnderlyingType(type) :
                type;
        }

        void IExtensibleEntity.AddExternalEntity(string navigationPropertyName, BaseEntity externalEntity)
        {
            // Writes through the dictionary indexer, so a second entity under the same navigation
            // name takes the place of the first.
            Externals[navigationPropertyName] = externalEntity;
        }

        IEntityDescriptor IExtensibleEntity.GetEntityDescriptor()
        {
            return RootDescriptor;
        }

        /// <summary>
        /// Goes through the indexer, so the value comes back converted to the configured type, and
        /// an unknown name yields null with a warning.
        /// </summary>
        object IExtensibleEntity.GetExtensionPropertyValue(string propertyName)
        {
            return this[propertyName];
        }

        /// <summary>
        /// Replaces the base validation with the free-extension check below. The bool result
        /// reports whether that check passed.
        /// </summary>
        protected override bool ValidatePropertyImplementation(string propertyName, ValidationContext validationContext, ICollection<ValidationResult> validationResults)
        {
            return this.ValidatePropertyCustom(propertyName, validationResults);
        }

        protected bool ValidatePropertyCustom(string propName, ICollection<ValidationResult> validationResults)
        {
            // When the parent entity has no free-extension descriptor for this column, the
            // property passes with no results added.
            var propertyFree = GetFreeProperty(propName);
            if (propertyFree != null)
            {
                return ValidatePropertyCustomWithDescriptor(propName, propertyFree, validationResults);
            }

            return true;
        }

        /// <summary>
        /// The &amp;= operator always evaluates its right side, so every applicable check adds its
        /// messages in one pass. A null value stops after the mandatory check, because the range
        /// and type checks call value.ToString().
        /// </summary>
        protected bool ValidatePropertyCustomWithDescriptor(string propName, IPropertyDescriptor propertyFree, ICollection<ValidationResult> validationResults)
        {
            var result = true;

            var propValue = this.GetPropertyValue(propName);

            result &= ValidateObbligatorio(validationResults, propValue, propertyFree);

            if (propValue == null)
                return result;

            result &= ValidateIndicatoreCodifica(validationResults, propertyFree, propValue);

            result &= ValidateType(validationResults, propValue, propertyFree);

            return result;
        }

        /// <summary>
        /// Walks from the parent's descriptor to its first internal relation flagged
        /// IsFreeExtension. In that relation's dependent descriptor it then finds the property
        /// bound to the same column as propertyName has in this entity's CurrentEntityDescriptor.
        /// The match is made on the column name, so the two descriptors may name the property
        /// differently. Returns null when there is no parent, no such relation or no dependent
        /// descriptor.
        /// </summary>
        private IPropertyDescriptor GetFreeProperty(string propertyName)
        {
            if (ParentEntity == null)
                return null;

            var bo = (SolraDex.AlyCE.DomainModel.BaseEntity)this.ParentEntity;
            // ParentEntity ereditato da ChildEntity
            var parentDescriptor = bo.CurrentEntityDescriptor;
            var firstFreeRelation = parentDescriptor.InternalRelations.FirstOrDefault(p => p.IsFreeExtension);
            if (firstFreeRelation == null)
                return null;

            var firstFreeDescriptor = firstFreeRelation.DependentEntityDescriptor;
            if (firstFreeDescriptor == null)
                return null;

            string propNameDb = PropNameDb(this.CurrentEntityDescriptor, propertyName);

            return firstFreeDescriptor.Properties.FindByCol(propNameDb);
        }

        /// <summary>
        /// Fails only when the descriptor is Mandatory and the value is null or exactly
        /// string.Empty. Whitespace such as " " passes. The message gets the descriptor's
        /// description as its single argument.
        /// </summary>
        protected static bool ValidateObbligatorio(ICollection<ValidationResult> validationResults
               , object value
                                               , IPropertyDescriptor propertyDescriptor)
        {
            if (propertyDescriptor.Mandatory &&
                (value == null
                  || Object.Equals(value, string.Empty)))            
            {
                var errType = MessageCodes.MandatoryRequired;
                var validationResult = new AlyCEValidationResult(errType, new[] {propertyDescriptor.Descriptions.Description}, false,
                    propertyDescriptor.PropertyName, "AttributiEstesiValoriCO");

                validationResults.Add(validationResult);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Adds results but returns !validationResults.Any(). That is false whenever the collection
        /// holds any result, including ones added earlier by the mandatory or range check, or for
        /// other properties sharing the collection.
        /// </summary>
        protected static bool ValidateType(ICollection<ValidationResult> validationResults
                                        , object value
                                        , IPropertyDescriptor propertyDescriptor)
        {
            switch (propertyDescriptor.PropertyDomainInfo.GEType)
            {
                case FormatTypeEnum.GEAsString:
                    {
                        // The length limit comes from the descriptor, not from the slot's
                        // attribute. It is skipped when MaxLength is zero or negative. With
                        // MaxLength 5, "abcdef" (6 characters) is rejected.
                        var maxLen = propertyDescriptor.PropertyDomainInfo.MaxLength;

                        if (maxLen > 0)
                        {
                            var stringVal = value.ToString();

                            if (stringVal.Length > propertyDescriptor.PropertyDomainInfo.MaxLength)
                            {
                                var errType = MessageCodes.InvalidMaxTextLength;
                                var validationResult = new AlyCEValidationResult(errType, new[] {
                                    propertyDescriptor.Descriptions.Description, maxLen.ToString() }, false,
                                    propertyDescriptor.PropertyName, "AttributiEstesiValoriCO");
                                validationResults.Add(validationResult);
                            }
                        }

                        break;
                    }
                case FormatTypeEnum.GEAsCurrency:
                    {
                        // A null Scale skips only the decimal-places check. The length check below
                        // still runs.
                        var scalef = propertyDescriptor.PropertyDomainInfo.Scale;

                        if (scalef != null)
                        {
                            // Parses with the current culture. GetDecimalPlaces counts the
                            // significant decimals, so 3.145 has 3 and is rejected when Scale is
                            // 2.
                            var dValue = decimal.Parse(value.ToString());
                            var decimalPlaces = GetDecimalPlaces(dValue);
                            if (decimalPlaces > scalef)
                            {
                                var errType = MessageCodes.InvalidFormedNumber;
                                var validationResult = new AlyCEValidationResult(errType, new[] {
                                    propertyDescriptor.Descriptions.Description, propertyDescriptor.PropertyDomainInfo.MaxLength.ToString(), scalef.ToString() }, false,
                                                                     propertyDescriptor.PropertyName, "AttributiEstesiValoriCO");
                                validationResults.Add(validationResult);
                            }
                        }

                        // Counts characters of the text form, minus one if it contains a '.' or
                        // ','. For example, "1234.56" is 7 characters, counts as 6, and fails when
                        // MaxLength is 5. A minus sign counts like a digit, so "-12.5" counts as
                        // 4.
                        var valueString = value.ToString();
                        var length = valueString.Length;

                        var hasDotOrDecimalStr = valueString.Contains('.') || valueString.Contains(',');
                        if (hasDotOrDecimalStr)
                            --length;
                        
                        if (length > propertyDescriptor.PropertyDomainInfo.MaxLength)
                        {
                            var errType = MessageCodes.InvalidFormedNumber;
                            var validationResult = new AlyCEValidationResult(errType, new[] {
                                propertyDescriptor.Descriptions.Description, propertyDescriptor.PropertyDomainInfo.MaxLength.ToString(), scalef.ToString() }, false,
                                                                 propertyDescriptor.PropertyName, "AttributiEstesiValoriCO");
                            validationResults.Add(validationResult);
                        }

                        break;
                    }
                // Date and date-time values get no format check here.
                case FormatTypeEnum.GEAsDate:
                case FormatTypeEnum.GEAsDateTime:
                    break;
                // Any other GE type throws instead of passing unchecked.
                default:
                    {
                        var msg = string.Format("Tipo non supportato: {0}", propertyDescriptor.PropertyDomainInfo.GEType);
                        throw new ArgumentOutOfRangeException(msg);
                    }
            }

            return !validationResults.Any();
        }

        /// <summary>
        /// Applies only to descriptors with IsRangeValue. The value must match an entry of the
        /// range collection named by RangeName, otherwise OutOfRangeValue is added and false
        /// returned.
        /// </summary>
        protected static bool ValidateIndicatoreCodifica(ICollection<ValidationResult> validationResults
                                                        , IPropertyDescriptor propertyDescriptor, object value)
        {
            if (!propertyDescriptor.IsRangeValue)
                return true;

            var rangeValueCollection = DescriptorProvider.Instance.GetRangeValueCollection(propertyDescriptor.PropertyDomainInfo.RangeName);

            var rvi = default(RangeValueItem);

            // Currency values are normalized with the "N6" format in the current culture before
            // lookup. For example, 1234.5 becomes "1,234.500000" under en-US. Range entries match
            // only if they are stored in that same text form. Other types are looked up by their
            // plain ToString().
            if (propertyDescriptor.PropertyDomainInfo.GEType == FormatTypeEnum.GEAsCurrency)
            {
                var decimalValue = decimal.Parse(value.ToString());

                var rvTest = decimalValue.ToString("N6");
                rvi = rangeValueCollection.FindByRangeValue(rvTest);

            }
            else
                rvi = rangeValueCollection.FindByRangeValue(value.ToString());

            if (rvi == null)
            {
                var errType = MessageCodes.OutOfRangeValue;
                var validationResult = new AlyCEValidationResult(errType, new[] { propertyDescriptor.Descriptions.Description }, false,
                                                                 propertyDescriptor.PropertyName, "AttributiEstesiValoriCO");
                
                validationResults.Add(validationResult);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Counts the digits after the decimal point, ignoring trailing zeros. For 3.145: 0.145 →
        /// 0.45 → 0.5 → 0, three passes, so the result is 3. For 1.50m the result is 1. Decimal
        /// arithmetic is exact and its scale is at most 28, so the loop ends. The (long) casts
        /// throw OverflowException when the integer part is beyond the long range.
        /// </summary>
        private static int GetDecimalPlaces(decimal n)
        {
            n = Math.Abs(n); //make sure it is positive.
            n -= (long)n;     //remove the integer part of the number.
            var decimalPlaces = 0;
            while (n > 0)
            {
                decimalPlaces++;
                n *= 10;
                n -= (long)n;
            }
            return decimalPlaces;
        }
    }
}
