using System.Collections.Generic;

namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities
{
    /// <summary>
    ///     Entity column property: backing field, partial pre/post hooks and change notification.
    /// </summary>
    public class EntityProperty : Property, IPartialMethodAware
    {
        public bool IsKey { get; set; }
        public bool IsForeignKey { get; set; }
        public bool IsNotificationDisabled { get; set; }
        public bool IsObsolete { get; set; }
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

    /// <summary>
    ///     A key column that is also the foreign key of the parent relation: read through the
    ///     parent navigation property.
    /// </summary>
    public class ForeignKeyProperty : EntityProperty
    {
        public TypeMismatch TypeMismatch { get; set; }
        public string ParentNavigationPropertyName { get; set; }
        public string ParentPropertyName { get; set; }
        public string ParentPropertyType { get; set; }
    }

    /// <summary>
    ///     The object-parameter column of an entity.
    /// </summary>
    public class ObjectParamInfoProperty : EntityProperty
    {
    }

    /// <summary>
    ///     Property implemented explicitly for an interface.
    /// </summary>
    public class ImplicitInterfaceProperty : PropertyBase
    {
        public string InterfaceType { get; set; }
    }

    /// <summary>
    ///     Property exposing the object-parameter information through its interface property.
    /// </summary>
    public class ParmeterInfoProperty : PropertyBase
    {
        public PropertyBase BackingProp { get; set; }
        public string BackingPropInterface { get; set; }
        public string BackingPropShortName { get; set; }
    }

    /// <summary>
    ///     Default assigned by the entity constructor.
    /// </summary>
    public abstract class PropertyDefault
    {
        public string FieldName { get; protected set; }
        public int Order { get; set; }
    }

    /// <summary>
    ///     "field = value;"
    /// </summary>
    public class PrimitivePropertyDefault : PropertyDefault
    {
        public PrimitivePropertyDefault(string value, string fieldName)
        {
            Value = value;
            FieldName = fieldName;
        }

        public string Value { get; private set; }
    }

    /// <summary>
    ///     "field = new Type(this);" for the collection of an internal relation.
    /// </summary>
    public class InternalPropertyDefault : PropertyDefault
    {
        public InternalPropertyDefault(NavigationProperty property)
        {
            FieldName = property.BackingField != null ? property.BackingField.Name : property.Name;
            TypeName = property.Type;
            Order = 1;
        }

        public string TypeName { get; private set; }
    }

    /// <summary>
    ///     "field = new Type();"
    /// </summary>
    public class ExternalPropertyDefault : PropertyDefault
    {
        public ExternalPropertyDefault(string fieldName, string typeName)
        {
            FieldName = fieldName;
            TypeName = typeName;
            Order = 1;
        }

        public string TypeName { get; private set; }
    }

    /// <summary>
    ///     Key column value that a navigation property copies from the related entity.
    /// </summary>
    public class NavigationPropertyKeyDefault
    {
        public NavigationPropertyKeyDefault(string fieldName, string value, string typeName, bool checkNullValue)
        {
            FieldName = fieldName;
            Value = value;
            TypeName = typeName;
            CheckNullValue = checkNullValue;
        }

        public string TypeName { get; set; }
        public string FieldName { get; set; }
        public string Value { get; set; }
        public bool CheckNullValue { get; set; }
    }

    /// <summary>
    ///     A constructor overload of an entity set that takes the parent entity.
    /// </summary>
    public class OverrideInfo
    {
        public OverrideInfo()
        {
            ConstructorPropSettings = new List<PrimitivePropertyDefault>();
        }

        public string ConstructorOverloadType { get; set; }
        public string ParentPropertyName { get; set; }
        public bool DisableObsolete { get; set; }
        public ICollection<PrimitivePropertyDefault> ConstructorPropSettings { get; private set; }
    }
}
