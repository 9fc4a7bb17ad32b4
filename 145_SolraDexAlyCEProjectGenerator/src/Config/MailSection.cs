/*
 * Defines the mail settings section of the application configuration: mail server host, port, SSL
 * flag, credentials, sender, subject and recipients. Each typed property reads and writes its
 * value through the base ConfigurationSection indexer, keyed by the string constants declared at
 * the top of the class. For every property, the name in its constant, in its ConfigurationProperty
 * attribute and in its indexer key must stay the same. The static Instance property fetches the
 * loaded section through ConfigHelper under the name held in MailSettingsSectionName.
 * Component-model attributes control how the settings appear in a property grid, while the
 * re-declared base members only hide framework properties from that grid and return the base
 * values unchanged.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Config
{
    using System;
    using System.ComponentModel;
    using System.Configuration;

    using SolraDex.AlyCE.ProjectGenerator.Model;

    using Xml;

    /// <summary>
    /// Mail config section class
    /// </summary>
    [DisplayName("Mailing")]
    public class MailSection : ConfigurationSection
    {
        /// <summary>
        /// Property name evaluating mail server name
        /// </summary>
        [System.Diagnostics.CodeAnalysis.SuppressMessage(
            "Microsoft.Design",
            "CA1051:DoNotDeclareVisibleInstanceFields")]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string ServerNamePropertyName = "serverName";
        /// <summary>
        /// Property name evaluating mail server port
        /// </summary>
        [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1051:DoNotDeclareVisibleInstanceFields")]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string ServerPortPropertyName = "serverPort";
        /// <summary>
        /// Property name evaluating enable ssl
        /// </summary>
        [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1051:DoNotDeclareVisibleInstanceFields")]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string EnableSslPropertyName = "enableSsl";
        /// <summary>
        /// Property name evaluating username for mail server authentication
        /// </summary>
        [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1051:DoNotDeclareVisibleInstanceFields")]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string UsernamePropertyName = "username";
        /// <summary>
        /// Property name evaluating password for mail server authentication 
        /// </summary>
        [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1051:DoNotDeclareVisibleInstanceFields")]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string PasswordPropertyName = "password";
        /// <summary>
        /// Property name evaluating send mail enabled 
        /// </summary>
        [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1051:DoNotDeclareVisibleInstanceFields")]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string SendMailEnabledPropertyName = "sendMailEnabled";
        /// <summary>
        /// Property name evaluating user domain
        /// </summary>
        [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1051:DoNotDeclareVisibleInstanceFields")]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string UserDomainPropertyName = "userDomain";
        /// <summary>
        /// Property name evaluating sender address
        /// </summary>
        [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1051:DoNotDeclareVisibleInstanceFields")]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string SenderAddressPropertyName = "senderAddress";
        /// <summary>
        /// Property name evaluating sender name
        /// </summary>
        [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1051:DoNotDeclareVisibleInstanceFields")]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string SenderNamePropertyName = "senderName";
        
        /// <summary>
        /// Property name evaluating mail subject
        /// </summary>
        [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1051:DoNotDeclareVisibleInstanceFields")]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string MailSubjectPropertyName = "mailSubject";
        /// <summary>
        /// Property name evaluating mail recipients
        /// </summary>
        [System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1051:DoNotDeclareVisibleInstanceFields")]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        internal const string RecipientsPropertyName = "recipients";
        /// <summary>
        /// Xmlns property name
        /// </summary>
        internal const string XmlnsPropertyName = "xmlns";
        /// <summary>
        /// Mail settings section name
        /// </summary>
        internal const string MailSettingsSectionName = "mailSection";

        /// <summary>
        /// Use this on the getter to declare the value non-mutable.
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]</example>
        /// </summary>
        /// <returns>Boolean value of IsReadOnly</returns>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        public override bool IsReadOnly()
        {
            // Returning false lets the indexer setters below change values at runtime; sections
            // obtained from the configuration system are otherwise reported as read-only by the
            // base class, which then rejects writes with a ConfigurationErrorsException.
            return false;
        }
        /// <summary>
        /// Gets or sets the server name property.
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]</example>
        /// </summary>
        [Model.Option]
        [Category("Mail Server")]
        [DisplayName("Host")]
        [Description("Mail Server Name")]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [ConfigurationProperty(ServerNamePropertyName, IsRequired = true, DefaultValue = "smtp.gmail.com")]
        public virtual string ServerName
        {
            // The indexer key must be the same constant used in the ConfigurationProperty
            // attribute above; a different string would make the lookup target a property this
            // section never declared.
            get
            {
                // Because the property is required, loading a section whose element lacks
                // serverName fails, so the default host only appears on instances that are built
                // in code rather than read from a file.
                return (string)this[ServerNamePropertyName];
            }

            set
            {
                // Writes go into the element's in-memory property table; they reach a file only
                // when the owning Configuration object is saved.
                this[ServerNamePropertyName] = value;
            }
        }

        /// <summary>
        /// Gets or sets the server port property.
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]</example>
        /// </summary>
        [Category("Mail Server")]
        [DisplayName("Port")]
        [Description("Mail Server Port")]
        [Model.Option]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [ConfigurationProperty(ServerPortPropertyName, IsRequired = false)]
        public virtual int? ServerPort
        {
            get
            {
                // The nullable cast accepts both a boxed int and null, so an unset optional port
                // comes back as null instead of throwing during unboxing, and the caller chooses
                // what port to use in that case.
                return (int?)this[ServerPortPropertyName];
            }

            set
            {
                this[ServerPortPropertyName] = value;
            }
        }

        /// <summary>
        /// Gets or sets the enable ssl property.
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]</example>
        /// </summary>
        [Category("Mail Server")]
        [DisplayName("Enable SSL")]
        [Description("Enable SSL")]
        [Model.Option]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [ConfigurationProperty(EnableSslPropertyName, IsRequired = true, DefaultValue = true)]
        public virtual bool EnableSsl
        {
            get
            {
                // Unboxing to bool needs a stored value; the DefaultValue of true supplies one
                // when the attribute was never set, so a missing enableSsl reads as true.
                return (bool)this[EnableSslPropertyName];
            }

            set
            {
                // Stores the flag as a boxed bool, which the getter's cast unboxes back.
                this[EnableSslPropertyName] = value;
            }
        }

        /// <summary>
        /// Gets or sets the username property.
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]</example>
        /// </summary>
        [Category("Mail Server")]
        [DisplayName("User")]
        [Description("User name for mail server authentication")]
        [Model.Option]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [ConfigurationProperty(UsernamePropertyName, IsRequired = true)]
        public virtual string Username
        {
            get
            {
                // Required and without a default, so a section read from a file without a username
                // attribute fails to load rather than returning an empty credential.
                return (string)this[UsernamePropertyName];
            }

            set
            {
                this[UsernamePropertyName] = value;
            }
        }

        /// <summary>
        /// Gets or sets the password property.
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]</example>
        /// </summary>
        [Category("Mail Server")]
        [DisplayName("Password")]
        [Description("Password for mail server authentication")]
        [Model.Option]
        [PasswordPropertyText(true)]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [ConfigurationProperty(PasswordPropertyName, IsRequired = true)]
        public virtual string Password
        {
            get
            {
                // PasswordPropertyText only masks the value when shown in a property grid; the
                // getter returns the text exactly as held by the configuration element.
                return (string)this[PasswordPropertyName];
            }

            set
            {
                this[PasswordPropertyName] = value;
            }
        }

        /// <summary>
        /// Gets or sets the send mail enabled property.
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]</example>
        /// </summary>
        [Category("Mail Sending Options")]
        [DisplayName(@"Enable Mail Sending")]
        [Description("Enables Mail Sending after workflow process completion")]
        [Model.Option]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [ConfigurationProperty(SendMailEnabledPropertyName, IsRequired = true, DefaultValue = true)]
        public virtual bool SendMailEnabled
        {
            get
            {
                // Same unboxing rule as EnableSsl: the default of true keeps the cast from meeting
                // a missing value when the attribute was never set.
                return (bool)this[SendMailEnabledPropertyName];
            }

            set
            {
                this[SendMailEnabledPropertyName] = value;
            }
        }

        /// <summary>
        /// Gets or sets the user domain property.
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]</example>
        /// </summary>
        [Category("Mail Server")]
        [DisplayName("Domain")]
        [Description("User domain for mail server authentication")]
        [Model.Option]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [ConfigurationProperty(UserDomainPropertyName, IsRequired = false)]
        public virtual string UserDomain
        {
            get
            {
                // Optional with no default, so an absent userDomain produces the type's default
                // from System.Configuration instead of a load error; consumers must handle an
                // unset domain.
                return (string)this[UserDomainPropertyName];
            }

            set
            {
                this[UserDomainPropertyName] = value;
            }
        }

        /// <summary>
        /// Gets or sets the sender address property.
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]</example>
        /// </summary>
        [DisplayName("Sender Address")]
        [Description("The sender address")]
        [Model.Option]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [ConfigurationProperty(SenderAddressPropertyName, IsRequired = true)]
        public virtual string SenderAddress
        {
            get
            {
                // Required, so the loaded file must name a sender address; no format check of the
                // address happens here.
                return (string)this[SenderAddressPropertyName];
            }

            set
            {
                this[SenderAddressPropertyName] = value;
            }
        }

        /// <summary>
        /// Gets or sets the sender name property.
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]</example>
        /// </summary>
        [DisplayName("Sender Name")]
        [Description("The sender display name")]
        [Model.Option]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [ConfigurationProperty(SenderNamePropertyName, IsRequired = false)]
        public virtual string SenderName
        {
            get
            {
                // Optional like UserDomain: an absent senderName is not an error, and consumers
                // must cope with an unset display name.
                return (string)this[SenderNamePropertyName];
            }

            set
            {
                this[SenderNamePropertyName] = value;
            }
        }

        /// <summary>
        /// Gets or sets the mail subject property.
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]</example>
        /// </summary>
        [Model.Option]
        [DisplayName("Mail Subject")]
        [Description("The mail subject")]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [ConfigurationProperty(MailSubjectPropertyName, IsRequired = false, DefaultValue = "AlyCE Generation build {0}")]
        public virtual string MailSubject
        {
            get
            {
                // The default subject holds a {0} placeholder, so passing it to string.Format with
                // no argument throws a FormatException; with the argument 42 it becomes "AlyCE
                // Generation build 42".
                return (string)this[MailSubjectPropertyName];
            }

            set
            {
                // A replacement subject keeps working with a single-argument format call only if
                // its placeholders stay within {0}; a {1} would make that call throw.
                this[MailSubjectPropertyName] = value;
            }
        }

        /// <summary>
        /// Gets or sets the recipients property.
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]</example>
        /// </summary>
        [Model.Option]
        [Editor(@"SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors.OptionCollectionEditor, AlyCEGenerator", typeof(System.Drawing.Design.UITypeEditor))]
        [Description("The Recipients.")]
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [ConfigurationProperty(RecipientsPropertyName, IsRequired = true)]
        public virtual MailRecipientCollection Recipients
        {
            // The Editor attribute names its UI editor by an assembly-qualified string, so that
            // type and assembly name must match exactly, since the grid resolves it by name when
            // the editor is opened.
            get
            {
                // Required, so the recipients element must be present in the file for the section
                // to load; the cast assumes the stored element is a MailRecipientCollection.
                return (MailRecipientCollection)this[RecipientsPropertyName];
            }

            set
            {
                // Assigning replaces the whole recipients element rather than merging entries into
                // the existing collection.
                this[RecipientsPropertyName] = value;
            }
        }

        /// <summary>
        /// Current Mail Section instance
        /// </summary>
        public static MailSection Instance
        {
            // Each read calls ConfigHelper again with the mailSection name, so the section must be
            // registered under exactly that name in the application configuration; any caching is
            // left to ConfigHelper.
            get { return ConfigHelper.GetApplicationConfigSection<MailSection>(MailSettingsSectionName); }
        }

        /// <summary>
        /// Gets xmlns.
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]</example>
        /// </summary>
        [Exclude] 
        [Browsable(false)] 
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.801")]
        [ConfigurationProperty(XmlnsPropertyName, IsRequired = false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public string Xmlns
        {
            get
            {
                // Declaring xmlns as a property lets the section element carry a namespace
                // attribute, which System.Configuration would otherwise reject as an unrecognized
                // attribute while reading the file; there is no setter, and Browsable(false) keeps
                // it out of the grid.
                return (string)this[XmlnsPropertyName];
            }
        }

        /// <summary>
        /// Gets SectionInformation
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]</example>
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new SectionInformation SectionInformation
        { 
            get
            {
                // Re-declared with new so property grids and IntelliSense skip it; the value is
                // the base one, and code holding the object as a ConfigurationSection reaches the
                // base member directly.
                return base.SectionInformation;
            }
        }

        /// <summary>
        /// Gets LockAttributes
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]</example>
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ConfigurationLockCollection LockAttributes 
        { 
           get
           {
               // LockAttributes holds the attribute names that lower-level configuration files may
               // not override; it is passed through unchanged and hidden only from designers.
               return base.LockAttributes;
           }
        }

        /// <summary>
        /// Gets LockAllAttributesExcept
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]</example>
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ConfigurationLockCollection LockAllAttributesExcept
        {
            get
            {
                // LockAllAttributesExcept is the inverse list: every attribute is locked except
                // those named in it.
                return base.LockAllAttributesExcept;
            }
        }

        /// <summary>
        /// Gets LockElements
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]</example>
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ConfigurationLockCollection LockElements 
        { 
           get
           {
               // LockElements holds child element names, such as the recipients collection, that
               // lower configuration levels may not change.
               return base.LockElements;
           }
        }

        /// <summary>
        /// Gets LockAllElementsExcept
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]</example>
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ConfigurationLockCollection LockAllElementsExcept
        {
            get
            {
                // LockAllElementsExcept locks every child element except those it names, mirroring
                // LockAllAttributesExcept for elements.
                return base.LockAllElementsExcept;
            }
        }

        /// <summary>
        /// Gets or sets LockItem
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]</example>
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new bool LockItem
        {
            get
            {
                // Reads the base lock flag, so the value seen through this hiding property and
                // through the base type is the same.
                return base.LockItem;
            }

            set
            {
                // Setting true locks the whole section, so lower configuration levels cannot
                // change any of its attributes or elements.
                base.LockItem = value;
            }
        }

        /// <summary>
        /// Gets ElementInformation
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]</example>
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ElementInformation ElementInformation
        { 
            get
            {
                // ElementInformation exposes the source file, line number and per-property value
                // origin, which tells a value read from the file apart from one taken from a
                // DefaultValue.
                return base.ElementInformation;
            }
        }

        /// <summary>
        /// Gets CurrentConfiguration
        /// <example>[global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]</example>
        /// </summary>
        [global::System.CodeDom.Compiler.GeneratedCodeAttribute("ConfigurationSectionDesigner.CsdFileGenerator", "2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)] 
        public new Configuration CurrentConfiguration
        {
            get
            {
                // CurrentConfiguration is the Configuration object this section belongs to;
                // changes made through the setters above persist only once that object is saved,
                // which the IsReadOnly override makes possible.
                return base.CurrentConfiguration;
            }
        }
    }
}
