using System;
using System.Collections.Generic;
using System.Configuration;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions;

namespace SolraDex.AlyCE.ProjectGenerator.Config
{
    /// <summary>
    /// Typed element collection of the configuration sections: elements are read as "add" items and
    /// keyed by the element's key property.
    /// </summary>
    public abstract class ConfigurationElementCollectionBase<TElement> : ConfigurationElementCollection, IEnumerable<TElement>
        where TElement : ConfigurationElement, new()
    {
        public override bool IsReadOnly()
        {
            return false;
        }

        protected override ConfigurationElement CreateNewElement()
        {
            return new TElement();
        }

        protected override object GetElementKey(ConfigurationElement element)
        {
            return GetKey((TElement)element);
        }

        protected abstract object GetKey(TElement element);

        public TElement this[int index]
        {
            get { return (TElement)BaseGet(index); }
        }

        public void Add(TElement element)
        {
            BaseAdd(element);
        }

        public void AddRange(IEnumerable<TElement> elements)
        {
            foreach (var element in elements)
                BaseAdd(element);
        }

        public void Remove(TElement element)
        {
            BaseRemove(GetKey(element));
        }

        public void Clear()
        {
            BaseClear();
        }

        public new IEnumerator<TElement> GetEnumerator()
        {
            for (var i = 0; i < Count; i++)
                yield return (TElement)BaseGet(i);
        }
    }

    /// <summary>
    /// A namespace written as a using of the generated classes.
    /// </summary>
    public class UsingElement : ConfigurationElement
    {
        internal const string NamePropertyName = "name";

        public override bool IsReadOnly()
        {
            return false;
        }

        [Option]
        [ConfigurationProperty(NamePropertyName, IsRequired = true, IsKey = true)]
        public virtual string Name
        {
            get { return (string)this[NamePropertyName]; }
            set { this[NamePropertyName] = value; }
        }

        public override string ToString()
        {
            return Name;
        }
    }

    public class UsingCollection : ConfigurationElementCollectionBase<UsingElement>
    {
        protected override object GetKey(UsingElement element)
        {
            return element.Name;
        }
    }

    public class ReferenceCollection : ConfigurationElementCollectionBase<ReferenceElement>
    {
        protected override object GetKey(ReferenceElement element)
        {
            return element.Name;
        }
    }

    /// <summary>
    /// The folder, relative to the project, of one kind of source.
    /// </summary>
    public class StructureElement : ConfigurationElement
    {
        internal const string TypePropertyName = "type";
        internal const string LocationPropertyName = "location";

        public override bool IsReadOnly()
        {
            return false;
        }

        [Option]
        [ConfigurationProperty(TypePropertyName, IsRequired = true, IsKey = true)]
        public virtual SourceType Type
        {
            get { return (SourceType)this[TypePropertyName]; }
            set { this[TypePropertyName] = value; }
        }

        [Option]
        [ConfigurationProperty(LocationPropertyName, IsRequired = true)]
        public virtual string Location
        {
            get { return (string)this[LocationPropertyName]; }
            set { this[LocationPropertyName] = value; }
        }
    }

    public class StructureCollection : ConfigurationElementCollectionBase<StructureElement>
    {
        protected override object GetKey(StructureElement element)
        {
            return element.Type;
        }
    }

    public class ProjectPlatformCollection : ConfigurationElementCollectionBase<PlatformElement>
    {
        protected override object GetKey(PlatformElement element)
        {
            return element.Type;
        }
    }

    public class ProjectConfigurationCollection : ConfigurationElementCollectionBase<ProjectConfigurationElement>
    {
        protected override object GetKey(ProjectConfigurationElement element)
        {
            return element.Name;
        }
    }

    /// <summary>
    /// A conditional compilation symbol of a project configuration.
    /// </summary>
    public class DefineSymbolElement : ConfigurationElement
    {
        internal const string NamePropertyName = "name";

        public override bool IsReadOnly()
        {
            return false;
        }

        [Option]
        [ConfigurationProperty(NamePropertyName, IsRequired = true, IsKey = true)]
        public virtual string Name
        {
            get { return (string)this[NamePropertyName]; }
            set { this[NamePropertyName] = value; }
        }

        public override string ToString()
        {
            return Name;
        }
    }

    public class DefineSymbolCollection : ConfigurationElementCollectionBase<DefineSymbolElement>
    {
        protected override object GetKey(DefineSymbolElement element)
        {
            return element.Name;
        }
    }

    /// <summary>
    /// A build flag of a project configuration.
    /// </summary>
    public class FlagElement : ConfigurationElement
    {
        internal const string FlagPropertyName = "flag";

        public override bool IsReadOnly()
        {
            return false;
        }

        [Option]
        [ConfigurationProperty(FlagPropertyName, IsRequired = true, IsKey = true)]
        public virtual Flag Flag
        {
            get { return (Flag)this[FlagPropertyName]; }
            set { this[FlagPropertyName] = value; }
        }
    }

    public class FlagCollection : ConfigurationElementCollectionBase<FlagElement>
    {
        protected override object GetKey(FlagElement element)
        {
            return element.Flag;
        }
    }

    /// <summary>
    /// An exit code that counts as success for a shell command.
    /// </summary>
    public class CommandExitCodeElement : ConfigurationElement
    {
        internal const string ExitCodePropertyName = "exitCode";

        public override bool IsReadOnly()
        {
            return false;
        }

        [Option]
        [ConfigurationProperty(ExitCodePropertyName, IsRequired = true, IsKey = true)]
        public virtual int ExitCode
        {
            get { return (int)this[ExitCodePropertyName]; }
            set { this[ExitCodePropertyName] = value; }
        }
    }

    public class CommandExitCodesCollection : ConfigurationElementCollectionBase<CommandExitCodeElement>
    {
        protected override object GetKey(CommandExitCodeElement element)
        {
            return element.ExitCode;
        }
    }

    /// <summary>
    /// An address the generation report is sent to.
    /// </summary>
    public class MailRecipientElement : ConfigurationElement
    {
        internal const string NamePropertyName = "name";

        public override bool IsReadOnly()
        {
            return false;
        }

        [Option]
        [ConfigurationProperty(NamePropertyName, IsRequired = true, IsKey = true)]
        public virtual string Name
        {
            get { return (string)this[NamePropertyName]; }
            set { this[NamePropertyName] = value; }
        }
    }

    public class MailRecipientCollection : ConfigurationElementCollectionBase<MailRecipientElement>
    {
        protected override object GetKey(MailRecipientElement element)
        {
            return element.Name;
        }
    }

    public class CommandsCollection : ConfigurationElementCollectionBase<ShellCommand>
    {
        /// <summary>
        /// Commands have no name: one program with the same parameters and directory is kept once.
        /// </summary>
        protected override object GetKey(ShellCommand element)
        {
            return string.Join("|", element.Program, element.Parameters, element.WorkingDirectory, element.ExecutionContext);
        }
    }

    public class EnvironmentVariables : ConfigurationElementCollectionBase<EnvironmentVariable>
    {
        protected override object GetKey(EnvironmentVariable element)
        {
            return element.Name;
        }
    }

    public class ApplicationTeamProjectCollection : ConfigurationElementCollectionBase<ApplicationTeamProject>
    {
        protected override object GetKey(ApplicationTeamProject element)
        {
            return element.ApplicationName;
        }

        /// <summary>
        /// The application whose alias (name) is given, or null.
        /// </summary>
        public ApplicationTeamProject GetByAlias(string alias)
        {
            return (ApplicationTeamProject)BaseGet(alias);
        }
    }
}
