using System.ComponentModel;
using System.Configuration;
using SolraDex.AlyCE.ProjectGenerator.Model;

namespace SolraDex.AlyCE.ProjectGenerator.Config
{
    /// <summary>
    /// Settings of the generated data layer classes.
    /// </summary>
    public class DalSettings : ConfigurationElement
    {
        internal const string AccessModifierPropertyName = "accessModifier";
        internal const string IsPartialPropertyName = "isPartial";
        internal const string DalUsingsPropertyName = "dalUsings";

        public override bool IsReadOnly()
        {
            return false;
        }

        [Option]
        [DisplayName("Access Modifier")]
        [ConfigurationProperty(AccessModifierPropertyName, IsRequired = false, DefaultValue = AccessModifier.Public)]
        public virtual AccessModifier AccessModifier
        {
            get { return (AccessModifier)this[AccessModifierPropertyName]; }
            set { this[AccessModifierPropertyName] = value; }
        }

        [Option]
        [DisplayName("Partial")]
        [ConfigurationProperty(IsPartialPropertyName, IsRequired = false, DefaultValue = true)]
        public virtual bool IsPartial
        {
            get { return (bool)this[IsPartialPropertyName]; }
            set { this[IsPartialPropertyName] = value; }
        }

        [Option]
        [Category("Usings")]
        [DisplayName("Usings")]
        [ConfigurationProperty(DalUsingsPropertyName, IsRequired = false)]
        public virtual UsingCollection DalUsings
        {
            get { return (UsingCollection)this[DalUsingsPropertyName]; }
            set { this[DalUsingsPropertyName] = value; }
        }
    }

    /// <summary>
    /// Settings of the generated biz classes; the skipped biz are not generated.
    /// </summary>
    public class BizSettings : ConfigurationElement
    {
        internal const string AccessModifierPropertyName = "accessModifier";
        internal const string IsPartialPropertyName = "isPartial";
        internal const string ServerUsingsPropertyName = "serverUsings";
        internal const string SkippedBizPropertyName = "skippedBiz";
        internal const string UnitTestUsingsPropertyName = "unitTestUsings";

        public override bool IsReadOnly()
        {
            return false;
        }

        [Option]
        [DisplayName("Access Modifier")]
        [ConfigurationProperty(AccessModifierPropertyName, IsRequired = false, DefaultValue = AccessModifier.Public)]
        public virtual AccessModifier AccessModifier
        {
            get { return (AccessModifier)this[AccessModifierPropertyName]; }
            set { this[AccessModifierPropertyName] = value; }
        }

        [Option]
        [DisplayName("Partial")]
        [ConfigurationProperty(IsPartialPropertyName, IsRequired = false, DefaultValue = true)]
        public virtual bool IsPartial
        {
            get { return (bool)this[IsPartialPropertyName]; }
            set { this[IsPartialPropertyName] = value; }
        }

        [Option]
        [Category("Usings")]
        [DisplayName("Usings")]
        [ConfigurationProperty(ServerUsingsPropertyName, IsRequired = false)]
        public virtual UsingCollection ServerUsings
        {
            get { return (UsingCollection)this[ServerUsingsPropertyName]; }
            set { this[ServerUsingsPropertyName] = value; }
        }

        [Option]
        [Category("Usings")]
        [DisplayName("Unit Test Usings")]
        [ConfigurationProperty(UnitTestUsingsPropertyName, IsRequired = false)]
        public virtual UsingCollection UnitTestUsings
        {
            get { return (UsingCollection)this[UnitTestUsingsPropertyName]; }
            set { this[UnitTestUsingsPropertyName] = value; }
        }

        [Option]
        [DisplayName("Skipped Biz")]
        [ConfigurationProperty(SkippedBizPropertyName, IsRequired = false)]
        public virtual ReferenceCollection SkippedBiz
        {
            get { return (ReferenceCollection)this[SkippedBizPropertyName]; }
            set { this[SkippedBizPropertyName] = value; }
        }
    }

    /// <summary>
    /// Settings of the generated entities. The method name formats hold "{0}" for the property
    /// name.
    /// </summary>
    public class EntitySettings : ConfigurationElement
    {
        internal const string AccessModifierPropertyName = "accessModifier";
        internal const string IsPartialPropertyName = "isPartial";
        internal const string ServerUsingsPropertyName = "serverUsings";
        internal const string PreGetMethodNamePropertyName = "preGetMethodName";
        internal const string PreSetMethodNamePropertyName = "preSetMethodName";
        internal const string PostSetMethodNamePropertyName = "postSetMethodName";
        internal const string ObjectParamPropertyNamePropertyName = "objectParamPropertyName";
        internal const string ObjectParamInterfacePropertyNamePropertyName = "objectParamInterfacePropertyName";

        public override bool IsReadOnly()
        {
            return false;
        }

        [Option]
        [DisplayName("Access Modifier")]
        [ConfigurationProperty(AccessModifierPropertyName, IsRequired = false, DefaultValue = AccessModifier.Public)]
        public virtual AccessModifier AccessModifier
        {
            get { return (AccessModifier)this[AccessModifierPropertyName]; }
            set { this[AccessModifierPropertyName] = value; }
        }

        [Option]
        [DisplayName("Partial")]
        [ConfigurationProperty(IsPartialPropertyName, IsRequired = false, DefaultValue = true)]
        public virtual bool IsPartial
        {
            get { return (bool)this[IsPartialPropertyName]; }
            set { this[IsPartialPropertyName] = value; }
        }

        [Option]
        [Category("Usings")]
        [DisplayName("Usings")]
        [ConfigurationProperty(ServerUsingsPropertyName, IsRequired = false)]
        public virtual UsingCollection ServerUsings
        {
            get { return (UsingCollection)this[ServerUsingsPropertyName]; }
            set { this[ServerUsingsPropertyName] = value; }
        }

        [Option]
        [ConfigurationProperty(PreGetMethodNamePropertyName, IsRequired = false, DefaultValue = "PreGet_{0}")]
        public virtual string PreGetMethodName
        {
            get { return (string)this[PreGetMethodNamePropertyName]; }
            set { this[PreGetMethodNamePropertyName] = value; }
        }

        [Option]
        [ConfigurationProperty(PreSetMethodNamePropertyName, IsRequired = false, DefaultValue = "PreSet_{0}")]
        public virtual string PreSetMethodName
        {
            get { return (string)this[PreSetMethodNamePropertyName]; }
            set { this[PreSetMethodNamePropertyName] = value; }
        }

        [Option]
        [ConfigurationProperty(PostSetMethodNamePropertyName, IsRequired = false, DefaultValue = "PostSet_{0}")]
        public virtual string PostSetMethodName
        {
            get { return (string)this[PostSetMethodNamePropertyName]; }
            set { this[PostSetMethodNamePropertyName] = value; }
        }

        [Option]
        [ConfigurationProperty(ObjectParamPropertyNamePropertyName, IsRequired = false, DefaultValue = "ObjectParamInfo")]
        public virtual string ObjectParamPropertyName
        {
            get { return (string)this[ObjectParamPropertyNamePropertyName]; }
            set { this[ObjectParamPropertyNamePropertyName] = value; }
        }

        [Option]
        [ConfigurationProperty(ObjectParamInterfacePropertyNamePropertyName, IsRequired = false, DefaultValue = "ParamsInfo")]
        public virtual string ObjectParamInternfacePropertyName
        {
            get { return (string)this[ObjectParamInterfacePropertyNamePropertyName]; }
            set { this[ObjectParamInterfacePropertyNamePropertyName] = value; }
        }
    }

    /// <summary>
    /// Settings of the generated WebApi controllers.
    /// </summary>
    public class ControllerSettings : ConfigurationElement
    {
        internal const string ControllerUsingsPropertyName = "controllerUsings";

        public override bool IsReadOnly()
        {
            return false;
        }

        [Option]
        [Category("Usings")]
        [DisplayName("Usings")]
        [ConfigurationProperty(ControllerUsingsPropertyName, IsRequired = false)]
        public virtual UsingCollection ControllerUsings
        {
            get { return (UsingCollection)this[ControllerUsingsPropertyName]; }
            set { this[ControllerUsingsPropertyName] = value; }
        }
    }
}
