// Written from the callers in this part (the original file is missing): the description of an
// entity and of its members (names, types, defaults, options, display and validation), read
// from the attributes of the entity classes.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Reflection;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Helpers;
using Ox.Sys.ModelException;

namespace Ox.Sys.JalsaLio.Entity
{
    /// <summary>The name, options, default value and order of a member in the service.</summary>
    [AttributeUsage(AttributeTargets.Property | AttributeTargets.Field | AttributeTargets.Class | AttributeTargets.Interface, AllowMultiple = false, Inherited = true)]
    public sealed class ServicePropertyInfosAttribute : OxBaseAttribute
    {
        public ServicePropertyInfosAttribute()
            : this(null, ServicePropertyOptions.None)
        {
        }

        public ServicePropertyInfosAttribute(string name, ServicePropertyOptions options)
        {
            Name = name;
            Options = options;
        }

        public string Name { get; set; }

        public ServicePropertyOptions Options { get; set; }

        public object DefaultValue { get; set; }

        public int Order { get; set; }
    }

    /// <summary>The member is not part of the service description.</summary>
    [AttributeUsage(AttributeTargets.Property | AttributeTargets.Field, AllowMultiple = false, Inherited = true)]
    public sealed class IgnoreServicePropertyInfosAttribute : OxBaseAttribute
    {
        private readonly bool ignore;

        public IgnoreServicePropertyInfosAttribute()
            : this(true)
        {
        }

        public IgnoreServicePropertyInfosAttribute(bool ignore)
        {
            this.ignore = ignore;
        }

        public bool Ignore { get { return ignore; } }
    }

    /// <summary>The class that names the members of the entity (see IProviderMemberNameEntity).</summary>
    [AttributeUsage(AttributeTargets.Class, AllowMultiple = false, Inherited = true)]
    public sealed class ProviderMemberNameEntityAttribute : OxBaseAttribute
    {
        private readonly Type typeOfProvider;

        public ProviderMemberNameEntityAttribute(Type typeOfProvider)
        {
            if (typeOfProvider == null || !typeof(IProviderMemberNameEntity).IsAssignableFrom(typeOfProvider))
                throw new OxArgumentException("typeOfProvider is not an IProviderMemberNameEntity");
            this.typeOfProvider = typeOfProvider;
        }

        public IProviderMemberNameEntity GetProviderMemberNameEntity()
        {
            return (IProviderMemberNameEntity)ClassUtils.NewInstance(typeOfProvider, true);
        }
    }

    /// <summary>How a member is shown in a grid.</summary>
    [Serializable]
    public sealed class OxMemberDisplayOptions : IMemberDisplayOptions
    {
        public bool AllowFocus { get; set; }
        public bool AllowGroup { get; set; }
        public bool AllowMove { get; set; }
        public bool AllowEdit { get; set; }
        public bool AllowSort { get; set; }
        public bool AllowShowHide { get; set; }
        public bool ShowCaption { get; set; }
        public bool Visible { get; set; }

        public void Dispose()
        {
        }
    }

    /// <summary>The display options of a member (everything allowed unless set otherwise).</summary>
    [AttributeUsage(AttributeTargets.Property | AttributeTargets.Field, AllowMultiple = false, Inherited = true)]
    public class OxMemberDisplayOptionsAttribute : OxBaseAttribute
    {
        public OxMemberDisplayOptionsAttribute()
        {
            AllowFocus = AllowGroup = AllowMove = AllowEdit = AllowSort = AllowShowHide = ShowCaption = Visible = true;
        }

        public bool AllowFocus { get; set; }
        public bool AllowGroup { get; set; }
        public bool AllowMove { get; set; }
        public bool AllowEdit { get; set; }
        public bool AllowSort { get; set; }
        public bool AllowShowHide { get; set; }
        public bool ShowCaption { get; set; }
        public bool Visible { get; set; }

        public IMemberDisplayOptions GetDisplayOption()
        {
            return new OxMemberDisplayOptions
            {
                AllowFocus = AllowFocus, AllowGroup = AllowGroup, AllowMove = AllowMove, AllowEdit = AllowEdit,
                AllowSort = AllowSort, AllowShowHide = AllowShowHide, ShowCaption = ShowCaption, Visible = Visible,
            };
        }
    }

    /// <summary>The display options of the members of a type that do not set their own.</summary>
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Interface, AllowMultiple = false, Inherited = true)]
    public sealed class OxDefaultMemberDisplayOptionsAttribute : OxMemberDisplayOptionsAttribute
    {
        public static IMemberDisplayOptions GetDefaultDisplayOptions()
        {
            return new OxMemberDisplayOptionsAttribute().GetDisplayOption();
        }
    }

    /// <summary>The options of a member: its display options, read when first asked.</summary>
    public sealed class OxMemberOptions : IOxMemberOptions
    {
        private readonly IDescriptionMemberEntity member;
        private IMemberDisplayOptions displayOptions;

        public OxMemberOptions(IDescriptionMemberEntity member)
        {
            this.member = member;
        }

        public IDescriptionMember DescriptionMember { get { return member; } }

        public IMemberDisplayOptions MemberDisplayOptions
        {
            get
            {
                if (displayOptions == null)
                    displayOptions = ServicePropertyInfosHelper.GetMemberDisplayOptions(member);
                return displayOptions;
            }
        }

        public void Dispose()
        {
        }
    }

    /// <summary>The service information of a member; the names are set as the description is built.</summary>
    [Serializable]
    public sealed class InnerServicePropertyInfos : IServicePropertyInfos
    {
        public InnerServicePropertyInfos(string name, Type type, object defaultValue, ServicePropertyOptions options, int order)
        {
            Name = name;
            IdentifName = name;
            FieldName = name;
            TypeOfValue = type;
            DefaultValue = defaultValue;
            Options = options;
            Order = order;
        }

        public string Name { get; set; }

        public string IdentifName { get; set; }

        public string FieldName { get; set; }

        public Type TypeOfValue { get; private set; }

        public object DefaultValue { get; private set; }

        public ServicePropertyOptions Options { get; private set; }

        public int Order { get; private set; }

        public bool IsRequired
        {
            get { return (Options & ServicePropertyOptions.IsRequired) == ServicePropertyOptions.IsRequired; }
        }
    }

    /// <summary>The description of a type: simple, entity or array.</summary>
    public class DescriptionType : IDescriptionType
    {
        private readonly Type typeOf;
        private readonly IDescriptionType declaring;
        private IDescriptionType elementDescription;
        private IServicePropertyInfos infos;
        private IServiceValidator validator;
        private bool validatorRead;

        protected DescriptionType(IDescriptionType declaring, Type typeOf)
        {
            if (typeOf == null)
                throw new OxArgumentNullException("typeOf");
            this.declaring = declaring;
            this.typeOf = typeOf;
        }

        /// <summary>The description of the type: an entity description for entities.</summary>
        public static IDescriptionType NewDescriptionType(IDescriptionType declaring, Type typeOf)
        {
            if (ServicePropertyInfosHelper.IsEntityType(typeOf) && !typeOf.IsArray)
                return new DescriptionEntity(declaring, typeOf);
            return new DescriptionType(declaring, typeOf);
        }

        public IDescriptionType DeclaringDescriptionType { get { return declaring; } }

        public DescriptionMemberType MemberType { get { return DescriptionMemberType.TypeInfo; } }

        public MemberInfo MemberInfos { get { return typeOf; } }

        public TypeConverter Converter { get { return TypeDescriptor.GetConverter(UnderlyingType); } }

        public bool CanConvert { get { return Converter.CanConvertFrom(typeof(string)); } }

        public IServicePropertyInfos Infos
        {
            get
            {
                if (infos == null)
                    infos = ServicePropertyInfosHelper.GetServiceMemberInfos(typeOf) ?? new InnerServicePropertyInfos(typeOf.Name, typeOf, null, ServicePropertyOptions.None, 0);
                return infos;
            }
        }

        public IServiceValidator Validator
        {
            get
            {
                if (!validatorRead)
                {
                    validator = ServicePropertyInfosHelper.GetValidatorClass(typeOf);
                    validatorRead = true;
                }
                return validator;
            }
        }

        public bool CanValidate { get { return Validator != null; } }

        /// <summary>The result of the validator of the type (ok when it has none).</summary>
        public virtual IResult Validate(object instance)
        {
            return CanValidate ? Validator.Validate(instance) : new ResultService();
        }

        public Type TypeOf { get { return typeOf; } }

        public Type UnderlyingType { get { return Nullable.GetUnderlyingType(typeOf) ?? typeOf; } }

        public bool IsStandardType { get { return TypeUtils.Get_DefinitionType(typeOf).IsSimpleType; } }

        public bool IsEntity { get { return ServicePropertyInfosHelper.IsEntityType(typeOf); } }

        public Version Vers { get { return typeOf.Assembly.GetName().Version; } }

        public bool IsArray { get { return typeOf.IsArray; } }

        public Type ElementType { get { return typeOf.IsArray ? typeOf.GetElementType() : null; } }

        public IDescriptionType ElementDescriptionType
        {
            get
            {
                if (elementDescription == null && IsArray)
                    elementDescription = NewDescriptionType(this, ElementType);
                return elementDescription;
            }
        }

        public Type UnderlyingElementType
        {
            get
            {
                Type element = ElementType;
                return element == null ? null : (Nullable.GetUnderlyingType(element) ?? element);
            }
        }

        public bool Equals(string other)
        {
            return string.Equals(Infos.Name, other, StringComparison.OrdinalIgnoreCase);
        }

        public virtual void Dispose()
        {
        }
    }

    /// <summary>The description of an entity: its members, named by the entity's provider.</summary>
    public sealed class DescriptionEntity : DescriptionType, IDescriptionEntity
    {
        private List<IDescriptionMemberEntity> members;
        private IProviderMemberNameEntity provider;
        private bool providerRead;

        public DescriptionEntity(IDescriptionType declaring, Type typeOf)
            : base(declaring, typeOf)
        {
        }

        public IList<IDescriptionMemberEntity> Members
        {
            get
            {
                if (members == null)
                {
                    List<IDescriptionMemberEntity> list = new List<IDescriptionMemberEntity>();
                    foreach (MemberInfo member in ServicePropertyInfosHelper.GetServiceMembers(TypeOf))
                        list.Add(new DescriptionMemberEntity(this, member));
                    members = list;
                }
                return members;
            }
        }

        /// <summary>The name of the member as the provider of the entity gives it, or its own name.</summary>
        public string GetName(DescriptionMemberEntity member)
        {
            if (!providerRead)
            {
                provider = ServicePropertyInfosHelper.GetProviderMemberName(TypeOf);
                providerRead = true;
            }
            string name = provider == null ? null : provider.GetName(this, member);
            return STRUtils.IsNullOrEmpty(name) ? member.Infos.Name : name;
        }

        /// <summary>The validator of the entity, then the validators of its members.</summary>
        public override IResult Validate(object instance)
        {
            ResultService result = new ResultService();
            if (CanValidate)
                result.SetResult(Validator.Validate(instance));
            foreach (IDescriptionMemberEntity member in Members)
            {
                if (member.CanValidate)
                    result.SetResult(member.Validate(instance));
            }
            return result;
        }

        public IEnumerator<IDescriptionMemberEntity> GetEnumerator()
        {
            return Members.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        public override void Dispose()
        {
            if (members != null)
            {
                foreach (IDescriptionMemberEntity member in members)
                    member.Dispose();
                members = null;
            }
            base.Dispose();
        }
    }

    /// <summary>A member (field or property) of an entity.</summary>
    public sealed class DescriptionMemberEntity : IDescriptionMemberEntity
    {
        private readonly IDescriptionType declaring;
        private readonly MemberInfo member;
        private readonly IServicePropertyInfos infos;
        private IDescriptionType descriptionType;
        private IOxMemberOptions options;
        private IServiceValidator validator;
        private bool validatorRead;

        public DescriptionMemberEntity(IDescriptionType declaring, MemberInfo member)
        {
            this.declaring = declaring;
            this.member = member;
            infos = ServicePropertyInfosHelper.GetServiceMemberInfos(member);
        }

        private Type MemberTypeOf
        {
            get { return member is FieldInfo ? ((FieldInfo)member).FieldType : ((PropertyInfo)member).PropertyType; }
        }

        public IDescriptionType DeclaringDescriptionType { get { return declaring; } }

        public DescriptionMemberType MemberType
        {
            get { return member is FieldInfo ? DescriptionMemberType.Field : DescriptionMemberType.Property; }
        }

        public MemberInfo MemberInfos { get { return member; } }

        public TypeConverter Converter { get { return DescriptionType.Converter; } }

        public bool CanConvert { get { return DescriptionType.CanConvert; } }

        public IServicePropertyInfos Infos { get { return infos; } }

        public IServiceValidator Validator
        {
            get
            {
                if (!validatorRead)
                {
                    validator = ServicePropertyInfosHelper.GetValidatorClass(member);
                    validatorRead = true;
                }
                return validator;
            }
        }

        public bool CanValidate { get { return Validator != null; } }

        /// <summary>The result of the validator of the member for the value it has in the instance.</summary>
        public IResult Validate(object instance)
        {
            if (!CanValidate)
                return new ResultService();
            object value = member is FieldInfo ? ((FieldInfo)member).GetValue(instance) : ((PropertyInfo)member).GetValue(instance, null);
            return Validator.Validate(value);
        }

        public IOxMemberOptions Options
        {
            get
            {
                if (options == null)
                    options = ServicePropertyInfosHelper.GetMemberOptionsEntity(this);
                return options;
            }
        }

        public IDescriptionType DescriptionType
        {
            get
            {
                if (descriptionType == null)
                    descriptionType = Ox.Sys.JalsaLio.Entity.DescriptionType.NewDescriptionType(declaring, MemberTypeOf);
                return descriptionType;
            }
        }

        public bool Equals(string other)
        {
            return string.Equals(infos.Name, other, StringComparison.OrdinalIgnoreCase);
        }

        public void Dispose()
        {
            if (descriptionType != null)
            {
                descriptionType.Dispose();
                descriptionType = null;
            }
        }
    }
}
