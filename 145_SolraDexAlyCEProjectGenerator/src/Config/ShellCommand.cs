namespace SolraDex.AlyCE.ProjectGenerator.Config
{
    using SolraDex.AlyCE.ProjectGenerator.Model;
    using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration;
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Configuration;
    using System.Drawing.Design;
    
    
    public class ShellCommand : System.Configuration.ConfigurationElement
    {
        
        #region Fields
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        internal const string ProgramPropertyName = "program";
        
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        internal const string ParametersPropertyName = "parameters";
        
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        internal const string WorkingDirectoryPropertyName = "workingDirectory";
        
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        internal const string DescriptionPropertyName = "description";
        
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        internal const string ExecutionContextPropertyName = "executionContext";
        
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        internal const string RunConditionPropertyName = "runCondition";
        
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        internal const string RequireAdministratorPropertyName = "requireAdministrator";
        
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        internal const string ValidExitCodesPropertyName = "validExitCodes";
        
        #endregion
        
        #region Constructors
        #endregion
        
        #region Properties
        /// <summary>
        /// This property supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        public override bool IsReadOnly() {
            return false;
        }
        
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        [Option]        
        [DisplayName("Program")]
        [Description("The Program to start.")]
        [Category("Shell")]
        [ConfigurationProperty(ProgramPropertyName, IsRequired=true, IsKey=false, IsDefaultCollection=false)]
        public virtual string Program {
            get {
                return ((string)(this[ProgramPropertyName]));
            }
            set {
                this[ProgramPropertyName] = value;
            }
        }
        
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        [Option]        
        [DisplayName("Parameters")]
        [Description("The parameters passed to the program.")]
        [Category("Shell")]
        [ConfigurationProperty(ParametersPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        public virtual string Parameters {
            get {
                return ((string)(this[ParametersPropertyName]));
            }
            set {
                this[ParametersPropertyName] = value;
            }
        }
        
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        [Option]        
        [DisplayName("Start in")]
        [Description("The working directory to set on the procesws being started")]
        [Category("Shell")]
        [ConfigurationProperty(WorkingDirectoryPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false, DefaultValue=null)]
        public virtual string WorkingDirectory {
            get {
                return ((string)(this[WorkingDirectoryPropertyName]));
            }
            set {
                this[WorkingDirectoryPropertyName] = value;
            }
        }
        
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        [Option]        
        [DisplayName("Description")]
        [Description("The description of current shell command")]
        [Category("Shell")]
        [ConfigurationProperty(DescriptionPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false, 
            DefaultValue=null)]
        public virtual string Description {
            get {
                return ((string)(this[DescriptionPropertyName]));
            }
            set {
                this[DescriptionPropertyName] = value;
            }
        }
        
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        [Option]        
        [DisplayName("Execution Context")]
        [Description("Indicates when current shell command will be executed")]
        [Category("Execution")]
        [ConfigurationProperty(ExecutionContextPropertyName, IsRequired=true, IsKey=false, IsDefaultCollection=false)]
        public virtual ExecutionContext ExecutionContext {
            get {
                return ((ExecutionContext)(this[ExecutionContextPropertyName]));
            }
            set {
                this[ExecutionContextPropertyName] = value;
            }
        }
        
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        [Option]        
        [DisplayName("Command Run Condition")]
        [Description("Defines a run condition for executing the current command")]
        [Category("Execution")]
        [ConfigurationProperty(RunConditionPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        public virtual CommandRunCondition RunCondition {
            get {
                return ((CommandRunCondition)(this[RunConditionPropertyName]));
            }
            set {
                this[RunConditionPropertyName] = value;
            }
        }
        
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        [DisplayName("Require Administrator")]
        [Description("Indicates whether or not current program will be started with hightest privileges.")]
        [Category("Execution")]
        [ConfigurationProperty(RequireAdministratorPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        public virtual bool RequireAdministrator {
            get {
                return ((bool)(this[RequireAdministratorPropertyName]));
            }
            set {
                this[RequireAdministratorPropertyName] = value;
            }
        }
        
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.801")]
        [Option]        
        [DisplayName("Valid exit codes")]
        [Description("A collection of exit codes for current command wich ensures success.")]
        [Editor("SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors.OptionCollectionEditor, AlyCEGenerator", typeof(UITypeEditor))]
        [ConfigurationProperty(ValidExitCodesPropertyName, IsRequired=false, IsKey=false, IsDefaultCollection=false)]
        public virtual CommandExitCodesCollection ValidExitCodes {
            get {
                return ((CommandExitCodesCollection)(this[ValidExitCodesPropertyName]));
            }
            set {
                this[ValidExitCodesPropertyName] = value;
            }
        }
        #endregion
        
        #region Methods
        #endregion
        
        #region New Public Members
        #endregion
        
        #region Overriden Members
        public override string ToString()
        {
            return string.IsNullOrEmpty(Description) ? (Program + " " + Parameters) : Description;
        }
        #endregion

        #region EntLib Design-Time Support
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ConfigurationLockCollection LockAttributes {
            get {
                return base.LockAttributes;
            }
        }
        
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ConfigurationLockCollection LockAllAttributesExcept {
            get {
                return base.LockAllAttributesExcept;
            }
        }
        
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ConfigurationLockCollection LockElements {
            get {
                return base.LockElements;
            }
        }
        
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new ConfigurationLockCollection LockAllElementsExcept {
            get {
                return base.LockAllElementsExcept;
            }
        }
        
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new bool LockItem {
            get {
                return base.LockItem;
            }
            set {
                base.LockItem = value;
            }
        }
        
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new System.Configuration.ElementInformation ElementInformation {
            get {
                return base.ElementInformation;
            }
        }
        
        /// <summary>
        /// This member supports the Configuration Section Designer infrastructure and is not intended to be used directly from your code.
        /// </summary>
        [GeneratedCode("ConfigurationSectionDesigner.CsdFileGenerator","2.0.1.0")]
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public new System.Configuration.Configuration CurrentConfiguration {
            get {
                return base.CurrentConfiguration;
            }
        }
        #endregion
    }
}
