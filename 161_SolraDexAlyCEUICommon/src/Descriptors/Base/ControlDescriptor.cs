/*
 * Abstract base for the configuration objects from which form controls are created. A descriptor
 * holds a name, layout, enabled and required flags, tab index, tag, links and a list of binding
 * descriptors. Subclasses build the control in CreateControl, and Init copies the common settings
 * onto it. Bindings are split by NoBindingValue: those without it become binding configs in
 * CreateBindings, while those with it are applied once as fixed values by CreateDefaultValues.
 * When no property metadata exists, setting PropertyType builds a property descriptor from a type
 * name, which is then used like one read from metadata.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Descriptors.Bindings;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Shared.Messages;
using SolraDex.AlyCE.Services;

namespace SolraDex.AlyCE.UI.Common.Descriptors.Base
{
    public abstract class ControlDescriptor
    {
        /// <summary>
        /// One logger shared by all descriptors, taken from the framework services when the type is
        /// first initialised.
        /// </summary>
        protected static readonly ILogManager Logger = FrameworkServices.Logger;

        private readonly string _name;
        private IPropertyDescriptor _propertyDescriptor;
        /// <summary>
        /// Type name set directly through PropertyType; it stays null when the descriptor comes
        /// from metadata.
        /// </summary>
        private string _propertyType;
        private readonly IList<Link> _links; 

        #region Metodi pubblici
        /// <summary>
        /// Subclasses build their specific control here; Init copies the shared settings onto such
        /// a control.
        /// </summary>
        public abstract BaseControl CreateControl();

        /// <summary>
        /// Consente di associare a questo control descriptor un qualsiasi oggetto.
        /// Quest'ultimo, arrivato client-side (a partire dal control associato come base.AssociatedControl), 
        /// sarà accessibile tramite la proprietà 'BaseComponent.Tag'. 
        /// Ciò può essere utile, per esempio, per registrare callbacks sul control descriptor che poi vengano richiamate client side tramite una Rule
        /// </summary>
        public object Tag { get; set; }

        /// <summary>
        /// L'etichetta
        /// </summary>
        public string Caption { get; set; }

        /// <summary>
        /// Binding descriptors: entries with a NoBindingValue become fixed values, and the others
        /// become binding configs.
        /// </summary>
        public IList<BasePropertyBindingConfigDescriptor> Bindings { get; set; }
        #endregion

        #region Ctors
        protected ControlDescriptor(string name)
        {
            // An empty name is rejected too, with the same ArgumentNullException, because Name
            // drives equality and hashing.
            if (String.IsNullOrEmpty(name))
            {
                throw new ArgumentNullException("name");
            }
            _name = name;
            // Defaults are enabled, an absolute layout and empty bindings and links. Required
            // stays null until it is set or taken from a property descriptor.
            Enabled = true;
            Bindings = new List<BasePropertyBindingConfigDescriptor>();
            LayoutInfo = new AbsoluteLayoutInfo();
            _links = new List<Link>();
        }
        #endregion

        #region Implementazione
        public string Name
        {
            get { return _name; }
        }

        public IPropertyDescriptor PropertyDescriptor
        {
            get { return _propertyDescriptor; }
            set
            {

                // Nb: in questo modo il form passa sempre e solo il PropertyDescriptor => non dimentichiamoci di impostarlo!
                _propertyDescriptor = value;
                // Required is copied from Mandatory only when it was not set before, so an
                // explicit Required wins if it is assigned first. Setting the descriptor to null
                // leaves Required as it was.
                if (_propertyDescriptor != null)
                {
                    if (!Required.HasValue) Required = _propertyDescriptor.Mandatory;
                }
            }
        }

        /// <summary>
        /// Consente di valorizzare un control leggendo un valore da una proprietà di un entity specifico invece di
        /// usare il PropertyDescriptor di un dataset
        /// </summary>
        public string EntityPropertyPath
        {
            get;
            set;
        }

        public ILayoutInfo LayoutInfo { get; set; }

        public bool Enabled { get; set; }

        /// <summary>
        /// Three states: null means not yet decided, which lets the property descriptor fill it in;
        /// Init treats null as false.
        /// </summary>
        public Nullable<bool> Required { get; set; }

        /// <summary>
        /// Informazioni circa il campo
        /// </summary>
        public string InfoLine { get; set; }

        public int TabIndex { get; set; }

        /// <summary>
        /// Copies the shared settings onto a control built by a subclass and returns the same
        /// instance; a null control throws.
        /// </summary>
        protected virtual BaseControl Init(BaseControl control)
        {
            if (control == null)
            {
                throw new ArgumentNullException("control");
            }

            control.Tag = Tag;
            control.LayoutInfo = LayoutInfo;
            control.Enabled = Enabled;
            control.Required = Required.HasValue && Required.Value;
            control.EntityPropertyPath = EntityPropertyPath;
            // A TabIndex of 0 means unset, so the control keeps its own value.
            if (TabIndex != 0)
            {
                control.TabIndex = TabIndex;
            }
            return control;
        }

        /// <summary>
        /// The list instance is fixed, but callers can change its contents.
        /// </summary>
        public IList<Link> Links
        {
            get { return _links; }
        }
        #endregion

        #region Object
        public override string ToString()
        {
            return string.Format("Name: {0}", Name);
        }

        protected bool Equals(ControlDescriptor other)
        {

            return String.Equals(Name, other.Name);
        }

        /// <summary>
        /// Two descriptors are equal when their runtime types match exactly and their names are
        /// equal (ordinal, case-sensitive). GetHashCode uses the name alone to stay consistent with
        /// this.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj)) return false;
            if (ReferenceEquals(this, obj)) return true;
            if (obj.GetType() != GetType()) return false;
            return Equals((ControlDescriptor)obj);
        }

        public override int GetHashCode()
        {
            return (Name != null ? Name.GetHashCode() : 0);
        }
        #endregion

        #region PropertyType
        public string PropertyType
        {
            get
            {
                // Without an explicit type name, the metadata name is turned into C# generic
                // syntax: System.Nullable`1[System.Int32] becomes System.Nullable<System.Int32>.
                if (String.IsNullOrEmpty(_propertyType) && PropertyDescriptor != null)
                {
                    return PropertyDescriptor.PropertyDomainInfo.SystemTypeName.Replace("`1[", "<").Replace("]", ">");
                }
                return _propertyType;
            }
            set
            {
                // An existing descriptor, from metadata or from an earlier assignment, blocks the
                // change: the value is dropped with a warning, so only the first assignment takes
                // effect.
                if (PropertyDescriptor != null)
                {
                    if (Logger.IsWarnEnabled()) Logger.Warn("Attenzione: impossibile settare il propertyType perchè è è stato inizializzato un PropertyDescriptor! - {0}", Name);
                    return;
                }
                _propertyType = value;
                // Builds a descriptor from the name through the PropertyDescriptor setter, which
                // also fills Required from it if Required is still null.
                PropertyDescriptor = CreateFakePropertyDescriptor(_propertyType);
            }
        }

        /// <summary>
        /// Requires a PropertyDescriptor. User-defined formats resolve to object. Otherwise the
        /// type is loaded by name, throwing if it cannot be found, and a value type on an optional
        /// property is wrapped in Nullable. So System.Int32 gives Nullable&lt;Int32&gt; when not
        /// mandatory and Int32 when mandatory, while strings and already-nullable types come back
        /// as loaded.
        /// </summary>
        protected Type GetPropertyType()
        {
            IPropertyDomainInfo domainInfo = PropertyDescriptor.PropertyDomainInfo;
            if (domainInfo.GEType == FormatTypeEnum.UserDefined) return typeof(object); // Fix per slot generico
            
            Type propertyType = Type.GetType(domainInfo.SystemTypeName, true);
            if (propertyType == null)
            {
                throw new ArgumentException(String.Format("Cannot find a SystemType from SystemTypeName {0}", propertyType));
            }

            if (propertyType.IsValueType && Nullable.GetUnderlyingType(propertyType) != null ||
                PropertyDescriptor.Mandatory)
            {
                return propertyType;
            }

            if (propertyType.IsValueType)
            {
                return typeof(Nullable<>).MakeGenericType(propertyType);
            }

            return propertyType;
        }
        #endregion

        #region Binders

        public virtual IList<BaseBindingConfig> CreateBindings()
        {
            // Only bindings without a NoBindingValue become configs. Unknown kinds come back null
            // from CreateBindingConfig and are dropped here.
            IList<BaseBindingConfig> bindings = Bindings.Where(binding => String.IsNullOrEmpty(binding.NoBindingValue)).
                Select(CreateBindingConfig).
                Where(config => config != null).
                ToList();
            AddDefaultBindings(bindings); // Aggiunge i binding di default, in modo da poterli eventualmente sovrascrivere quando necessario
            return bindings;
        }

        /// <summary>
        /// Hook for subclasses; by default it appends nothing.
        /// </summary>
        public virtual void AddDefaultBindings(IList<BaseBindingConfig> bindings)
        {
        }

        public virtual BaseBindingConfig CreateBindingConfig(BasePropertyBindingConfigDescriptor binding)
        {
            if (binding == null)
            {
                throw new ArgumentNullException("binding");
            }

            // Kinds are matched by runtime type in a fixed order, and only the caption config
            // receives the binding mode.
            if (binding is EnabledPropertyBindingConfigDescriptor)
            {
                return new EnabledPropertyBindingConfig(binding.BindingProperty);
            }
            if (binding is NotEnabledPropertyBindingConfigDescriptor)
            {
                return new NotEnabledPropertyBindingConfig(binding.BindingProperty);
            }
            if (binding is VisiblePropertyBindingConfigDescriptor)
            {
                return new VisiblePropertyBindingConfig(binding.BindingProperty);
            }
            if (binding is NotVisiblePropertyBindingConfigDescriptor)
            {
                return new NotVisiblePropertyBindingConfig(binding.BindingProperty);
            }
            if (binding is CaptionPropertyBindingConfigDescriptor)
            {
                return new CaptionPropertyBindingConfig(binding.BindingProperty, binding.BindingMode);
            }
            if (binding is ReadOnlyPropertyBindingConfigDescriptor)
            {
                return new ReadOnlyPropertyBindingConfig(binding.BindingProperty);
            }
            
            // An unrecognised kind logs a warning and yields null instead of throwing.
            Logger.Warn("binding config not found: '{0}' - {1}", binding.GetType().Name, Name);
            return null;
        }

        /// <summary>
        /// Applica i valori di 'NoBindingValue' ai bindig configurati su questo control descriptor,
        /// per i quali non sono definiti binding rules
        /// </summary>
        public void CreateDefaultValues(BaseControl control)
        {
            foreach (BasePropertyBindingConfigDescriptor binding in Bindings.Where(b => !String.IsNullOrEmpty(b.NoBindingValue)))
            {
                CreateDefaultValue(control, binding);
            }
        }

        /// <summary>
        /// Sets one control property from the binding's fixed value. Any text other than "true"
        /// (case-insensitive) counts as false, so "TRUE" enables and "yes" disables. The value must
        /// not be null, because it is dereferenced before the kind is checked.
        /// </summary>
        public virtual void CreateDefaultValue(BaseControl control, BasePropertyBindingConfigDescriptor binding)
        {
            if (control == null)
            {
                throw new ArgumentNullException("control");
            }
            if (binding == null)
            {
                throw new ArgumentNullException("binding");
            }

            string noBindingValue = binding.NoBindingValue;
            bool resValue = noBindingValue.Equals("true", StringComparison.InvariantCultureIgnoreCase);

            if (binding is EnabledPropertyBindingConfigDescriptor)
            {
                control.Enabled = resValue;
                return;
            }
            if (binding is NotEnabledPropertyBindingConfigDescriptor)
            {
                control.Enabled = !resValue;
                return;
            }
            if (binding is VisiblePropertyBindingConfigDescriptor)
            {
                control.Visible = resValue;
                return;
            }
            if (binding is NotVisiblePropertyBindingConfigDescriptor)
            {
                control.Visible = !resValue;
                return;
            }
            if (binding is CaptionPropertyBindingConfigDescriptor)
            {
                string resCaption;
                // Caption text is either "$" followed by a literal, used as is with a warning
                // ("$Name" gives "Name"), or a numeric code looked up through the message
                // composer. Anything that does not parse as Int64, such as "abc", throws
                // ArgumentException.
                if (!noBindingValue.StartsWith("$"))
                {
                    long longVal;
                    if (!Int64.TryParse(noBindingValue, out longVal))
                    {
                        throw new ArgumentException(string.Format("Codice thesaurus non valido: '{0}'. Occorre specificare un valore Int64 valido.", noBindingValue));
                    }
                    resCaption = ((IMessageComposer)FrameworkServices.MessageComposer).GetDescriptionFromCode(longVal);
                }
                else
                {
                    resCaption = noBindingValue.Substring(1);
                    Logger.Warn("Definito caption di tipo stringa per {0} - {1}", control.GetType(), Name);
                }

                control.Caption = resCaption;
                return;
            }

            if (binding is ReadOnlyPropertyBindingConfigDescriptor)
            {
                control.ReadOnly = resValue;
                return;
            }

            // An unknown kind leaves the control untouched apart from the warning.
            Logger.Warn("binding config not found: '{0}' - {1}", binding.GetType().Name, Name);
        }
        #endregion

        #region PropertyDescriptor fakes

        /// <summary>
        /// Builds a property descriptor from a C# type name alone. The stored SystemTypeName uses
        /// the framework's `1[...] syntax, and the format type is chosen from the bare type name; a
        /// null or empty name throws.
        /// </summary>
        public IPropertyDescriptor CreateFakePropertyDescriptor(string propertyType)
        {
            if (String.IsNullOrEmpty(propertyType))
            {
                throw new ArgumentException("propertyType");
            }

            IPropertyDescriptor propertyDescriptor = new PropertyDescriptor();

            // Metadata peculiare per il framework
            propertyType = propertyType.Replace("<", "`1[").Replace(">", "]");
            PropertyDomainInfo info = new PropertyDomainInfo
                                           {
                                               SystemTypeName = propertyType
                                           };

            #region Check in base al 'propertyType' per assegnare la tipologia corretta

            // Strips the Nullable wrapper and every closing bracket so nullable and plain types
            // map alike. For example, System.Nullable`1[System.Int32] becomes System.Int32 and is
            // classed Numeric.
            propertyType = propertyType.Replace("System.Nullable`1[", String.Empty).Replace("]", String.Empty);

            switch (propertyType)
            {
                // Numerici
                case "System.Decimal":
                case "System.Double":
                case "System.Single":
                case "System.Int64":
                case "System.Int32":
                case "System.Int16":
                case "System.UInt64":
                case "System.UInt32":
                case "System.UInt16":
                    info.GEType = FormatTypeEnum.Numeric;
                    break;

                // Stringhe
                case "System.Char":
                case "System.String":
                    info.GEType = FormatTypeEnum.AlphaNumeric;
                    break;

                // Byte
                case "System.Byte":
                    // System.Byte is classed Binary, not Numeric.
                    info.GEType = FormatTypeEnum.Binary;
                    break;

                // Guid
                case "System.Guid":
                    info.GEType = FormatTypeEnum.GuidType;
                    break;

                // DateTime/bit
                case "System.DateTime":
                    info.GEType = FormatTypeEnum.Date;
                    break;
                case "System.Boolean":
                    info.GEType = FormatTypeEnum.Bit;
                    break;

                // Generico
                default:
                    // Any other name, including unknown names and generic types other than
                    // Nullable, becomes UserDefined, which GetPropertyType later resolves to
                    // object.
                    info.GEType = FormatTypeEnum.UserDefined;
                    break;
            }

            #endregion

            propertyDescriptor.PropertyDomainInfo = info;
            propertyDescriptor.PropertyDBMapDescriptor = new PropertyDBMapDescriptor();

            return propertyDescriptor;
        }

        #endregion

        #region ViewModelUsings

        /// <summary>
        /// Subclasses can list extra namespaces; the default returns one shared empty array.
        /// </summary>
        public virtual IEnumerable<string> AdditionalViewModelUsings
        {
            get { return EmptyUsingsArray; }
        }
        private static readonly string[] EmptyUsingsArray = new string[0];

        #endregion
    }
}
