/*
 * Tree nodes for a metadata viewer, each wrapping one descriptor behind ITreeViewContent. A
 * component node lists a node per biz descriptor found through
 * FrameworkServices.DescriptorProvider and then a form layout node, a biz node holds one entity
 * node for its EntityRoot, and the relation group nodes list the internal or external relations of
 * an entity. Children are built on first access and cached, so a node never reflects descriptor
 * changes made after that first read. GetPropertyValue ignores the requested name and returns one
 * display value, and SetPropertyValue does nothing. External relation nodes also expose grid data
 * pairing principal and dependent property names.
 */
namespace SolraDex.AlyCE.UI.Common.Forms.MetadataViewer {

  using System;
  using System.Collections.Generic;
  using System.Linq;
  using SolraDex.AlyCE.MetaData.Descriptors;
  using SolraDex.AlyCE.Shared;
  using SolraDex.AlyCE.Services;
  using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
  using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data;

  internal class BizTreeViewContent : ITreeViewContent {

    private IBizDescriptor _descriptor;

    private IList<ITreeViewContent> _children;

    public BizTreeViewContent(IBizDescriptor descriptor) {
      if (descriptor == null) {
        throw new ArgumentNullException("descriptor");
      }

      _descriptor = descriptor;
    }

    public IBizDescriptor Descriptor {
      get { return _descriptor; }
    }

    /// <summary>
    /// Built on first read and cached, a biz node always has exactly one child, the entity node for
    /// EntityRoot.
    /// </summary>
    public IList<ITreeViewContent> Children {
      get {
        if (_children == null) {
          _children = new List<ITreeViewContent>() {
            new EntityTreeViewContent(_descriptor.EntityRoot)
          };
        }

        return _children;
      }
    }

    /// <summary>
    /// Returns BizName whatever property is asked for.
    /// </summary>
    public object GetPropertyValue(String propertyName) {
      return _descriptor.BizName;
    }

    public bool IsGrouping() {
      // Always true here, because Children always holds one entry.
      return Children != null && Children.Any();
    }

    public void SetPropertyValue(String propertyName, object value) { }
  }

  internal class ComponentTreeViewContent : ITreeViewContent {

    private IComponentDescriptor _descriptor;

    private IList<ITreeViewContent> _children;

    public ComponentTreeViewContent(IComponentDescriptor descriptor) {
      if (descriptor == null) {
        throw new ArgumentNullException("descriptor");
      }

      _descriptor = descriptor;
    }

    public IComponentDescriptor Descriptor {
      get { return _descriptor; }
    }

    public IList<ITreeViewContent> Children {
      get {
        if (_children == null) {
          // Looked up by ComponentName on first access only. When nothing is found the list stays
          // empty and no form layout node is added; otherwise the layout node follows all biz
          // nodes.
          IList<IBizDescriptor> bizDescriptorLists = FrameworkServices.DescriptorProvider.GetBizDescriptorLists(_descriptor.ComponentName);
          if (bizDescriptorLists == null || !bizDescriptorLists.Any()) {
            _children = new List<ITreeViewContent>();
          } else {
            var retVal = bizDescriptorLists.Select(x => new BizTreeViewContent(x)).Cast<ITreeViewContent>().ToList();
            retVal.Add(new FormLayoutNodeTreeViewContent(_descriptor.ComponentName));
            _children = retVal;
          }
        }

        return _children;
      }
    }

    public object GetPropertyValue(String propertyName) {
      // Returns ComponentName for any property name.
      return _descriptor.ComponentName;
    }

    public bool IsGrouping() {
      return Children != null && Children.Any();
    }

    public void SetPropertyValue(String propertyName, object value) { }
  }

  internal class EntityExternalRelationNodeTreeViewContent : ITreeViewContent {

    private IEntityDescriptor _descriptor;

    private IList<ITreeViewContent> _children;

    public EntityExternalRelationNodeTreeViewContent(IEntityDescriptor descriptor) {
      if (descriptor == null) {
        throw new ArgumentNullException("descriptor");
      }

      _descriptor = descriptor;
    }

    public IList<ITreeViewContent> Children {
      get {
        if (_children != null) {
          return _children;
        }

        // A null or empty ExternalRelations gives an empty cached list, so IsGrouping reports
        // false.
        if (_descriptor.ExternalRelations == null || !_descriptor.ExternalRelations.Any()) {
          _children = new List<ITreeViewContent>();
        } else {
          _children = _descriptor.ExternalRelations.Select(x => new EntityExternalRelationTreeViewContent(x)).Cast<ITreeViewContent>().ToList();
        }
        return _children;
      }
    }

    public object GetPropertyValue(String propertyName) {
      // Returns a fixed label regardless of propertyName.
      return "Relazioni esterne";
    }

    public bool IsGrouping() {
      return Children != null && Children.Any();
    }

    public void SetPropertyValue(String propertyName, object value) { }
  }

  internal class EntityExternalRelationTreeViewContent : ITreeViewContent {

    /// <summary>
    /// Serve as the keys of each row built by CreatePropertyData.
    /// </summary>
    internal const String PrincipalPropertyColName = "principalPropertyColName";

    internal const String DependentPropertyColName = "dependentPropertyColName";

    private IRelationDescriptor _descriptor;

    private IList<ITreeViewContent> _children;

    private IData _gridPropertyData;

    public EntityExternalRelationTreeViewContent(IRelationDescriptor descriptor) {
      if (descriptor == null) {
        throw new ArgumentNullException("descriptor");
      }

      _descriptor = descriptor;
    }

    public IRelationDescriptor Descriptor {
      get { return _descriptor; }
    }

    /// <summary>
    /// Relation nodes are leaves, so this is always an empty list and IsGrouping returns false.
    /// </summary>
    public IList<ITreeViewContent> Children {
      get {
        if (_children == null) {
          _children = new List<ITreeViewContent>();
        }

        return _children;
      }
    }

    public object GetPropertyValue(String propertyName) {
      return _descriptor.PrincipalNavigationPropertyName;
    }

    public bool IsGrouping() {
      return false;
    }

    public void SetPropertyValue(String propertyName, object value) { }

    /// <summary>
    /// Built lazily by CreatePropertyData; assigning null makes the next read rebuild it.
    /// </summary>
    public IData GridPropertyData {
      get {
        if (_gridPropertyData == null) {
          _gridPropertyData = CreatePropertyData();
        }

        return _gridPropertyData;
      }
      set {
        _gridPropertyData = value;
      }
    }

    /// <summary>
    /// Builds one row per index i, pairing principal property i with dependent property i; for
    /// example, principals {A,B} and dependents {X,Y} give the rows A/X and B/Y. With no principal
    /// properties it returns an empty DataGeneric without reading the dependent list, and differing
    /// counts throw InvalidOperationException.
    /// </summary>
    private IData CreatePropertyData() {
      IList<Dictionary<string, object>> dataSource = new List<Dictionary<string, object>>();

      if (_descriptor.PrincipalAssociationProperties == null || !_descriptor.PrincipalAssociationProperties.Any()) {
        return new DataGeneric(dataSource);
      }

      Int32 count = _descriptor.PrincipalAssociationProperties.Count;
      if (count != _descriptor.DependentAssociationProperties.Count) {
        throw new InvalidOperationException(String.Format("Principal Association Properties (#{0}) are different from Dependent Association Properties (#{1})", count, _descriptor.DependentAssociationProperties.Count));
      }

      for (Int32 i = 0; i < _descriptor.PrincipalAssociationProperties.Count; i++) {
        IPropertyDescriptor principalProperty = _descriptor.PrincipalAssociationProperties[i];
        IPropertyDescriptor dependentProperty = _descriptor.DependentAssociationProperties[i];
        Dictionary<String, Object> row = new Dictionary<String, Object>();
        row.Add(PrincipalPropertyColName, principalProperty.PropertyName);
        row.Add(DependentPropertyColName, dependentProperty.PropertyName);
        dataSource.Add(row);
      }

      return new DataGeneric(dataSource);
    }
  }

  internal class EntityInternalRelationNodeTreeViewContent : ITreeViewContent {

    private IEntityDescriptor _descriptor;

    private IList<ITreeViewContent> _children;

    public EntityInternalRelationNodeTreeViewContent(IEntityDescriptor descriptor) {
      if (descriptor == null) {
        throw new ArgumentNullException("descriptor");
      }

      _descriptor = descriptor;
    }

    public IList<ITreeViewContent> Children {
      get {
        if (_children != null) {
          return _children;
        }

        // A null or empty InternalRelations gives an empty cached list, so IsGrouping reports
        // false.
        if (_descriptor.InternalRelations == null || !_descriptor.InternalRelations.Any()) {
          _children = new List<ITreeViewContent>();
        } else {
          _children = _descriptor.InternalRelations.Select(x => new EntityInternalRelationTreeViewContent(x)).Cast<ITreeViewContent>().ToList();
        }
        return _children;
      }
    }

    public object GetPropertyValue(String propertyName) {
      // Returns a fixed label regardless of propertyName.
      return "Relazioni interne";
    }

    public bool IsGrouping() {
      return Children != null && Children.Any();
    }

    public void SetPropertyValue(String propertyName, object value) { }
  }

}
