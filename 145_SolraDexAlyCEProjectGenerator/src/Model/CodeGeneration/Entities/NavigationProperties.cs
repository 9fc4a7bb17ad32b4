using System.Collections.Generic;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    /// <summary>
    ///     Property over a relation.
    /// </summary>
    public abstract class NavigationProperty : Property, IPartialMethodAware
    {
        protected NavigationProperty()
        {
            NavigationPropertyKeyDefaults = new List<NavigationPropertyKeyDefault>();
        }

        public bool IsExternal { get; set; }
        public bool DisableObsolete { get; set; }
        public ICollection<NavigationPropertyKeyDefault> NavigationPropertyKeyDefaults { get; private set; }
        public string PreGetMethodName { get; set; }
        public string PreSetMethodName { get; set; }
        public string PostSetMethodName { get; set; }
        public string InformationsPropertyName { get; set; }

        public string ClassName
        {
            get { return Owner == null ? null : Owner.Name; }
        }

        public string PropName
        {
            get { return Name; }
        }

        public bool IsAutomatedEntityOrDerived
        {
            get { return Owner is AutomatedClassInfo; }
        }
    }

    public class SingleNavigationProperty : NavigationProperty
    {
        public SingleNavigationProperty()
        {
            ResetChildPropertyInstructions = new List<string>();
            ResetChildInstructionKeys = new List<string>();
        }

        public string BackingFiledGetterValue { get; set; }
        public ICollection<string> ResetChildPropertyInstructions { get; private set; }
        public ICollection<string> ResetChildInstructionKeys { get; private set; }

        /// <summary>
        ///     A line the setter runs to reset the child relations.
        /// </summary>
        public void AddResetInstruction(string instruction)
        {
            ResetChildPropertyInstructions.Add(instruction);
        }

        /// <summary>
        ///     A line the setter runs to clear a key column when the value is set to null.
        /// </summary>
        public void AddResetInstructionKey(string instruction)
        {
            ResetChildInstructionKeys.Add(instruction);
        }
    }

    /// <summary>
    ///     Single internal relation: the replaced child is kept in a "removed" property.
    /// </summary>
    public class InternalSingleNavigationProperty : SingleNavigationProperty, ICanRemoveProperty
    {
        public PropertyBase RemovedProperty { get; set; }
        public bool IsRelationToStatoAttualeCO { get; set; }
        public bool IsRelationToPubblicazioneAttualeCO { get; set; }
    }

    public class CollectionNavigationProperty : NavigationProperty
    {
        public string CollectionType { get; set; }
    }

    /// <summary>
    ///     Relation served by an extension property.
    /// </summary>
    public class FakeNavigationProperty : NavigationProperty
    {
        public PropertyBase ExtensionProperty { get; set; }
    }

    public class InternalSingleFakeNavigationProperty : FakeNavigationProperty, ICanRemoveProperty
    {
        public PropertyBase RemovedProperty { get; set; }
    }

    /// <summary>
    ///     Single property over the collection of an extension relation.
    /// </summary>
    public class ExtensionNavigationProperty : NavigationProperty
    {
        public ExtensionProperty CollectionNavigationProperty { get; set; }
    }

    public class ExtensionProperty : Property
    {
    }

    public class ExtensionCollectionProperty : Property
    {
        public string CollectionType { get; set; }
    }

    /// <summary>
    ///     DTO property over a relation; its related DTO's namespace is imported.
    /// </summary>
    public class DTORelationProperty : Property
    {
        public bool IsExternal { get; set; }
        public string DTORelatedNamespace { get; set; }
    }
}
