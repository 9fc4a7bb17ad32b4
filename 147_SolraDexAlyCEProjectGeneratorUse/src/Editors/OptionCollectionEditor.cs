/*
 * Adapts the designer's collection editor to configuration element collections, and also supplies
 * a drop-down editor of application names. The constructor gives the base editor an IListWrapper
 * type in place of the collection type. It then unwraps that type again to read the item type from
 * the collection's ConfigurationCollectionAttribute. EditValue wraps the actual collection so
 * edits made in the dialog go straight into it, and the form is adjusted to show the property
 * grid's help pane.
 */
using System;
using System.Configuration;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors
{
  public class OptionCollectionEditor : System.ComponentModel.Design.CollectionEditor
  {
    /// <summary>
    /// When the collection's attribute names an item type, new items use that type instead of the
    /// one the base editor picks.
    /// </summary>
    protected override Type CreateCollectionItemType()
    {
      var result = base.CreateCollectionItemType();
      if (result != _itemType && _itemType != null)
        return _itemType;
      return result;
    }

    public OptionCollectionEditor(Type type) : base(InsureRightType(type))
    {
      _collectionType = GetTypeFromIlistWrapper(type);
      _itemType = GetRightType();
    }

    private static Type InsureRightType(Type type)
    {
      // For example, a non-generic MyElements derived from ConfigurationElementCollection becomes
      // IListWrapper<MyElements>, while other types pass through unchanged.
      return typeof (ConfigurationElementCollection).IsAssignableFrom(type) && !type.IsGenericType
        ? typeof (IListWrapper<>).MakeGenericType(type)
        : type;
    }

    private Type GetTypeFromIlistWrapper(Type type)
    {
      // Reverses InsureRightType: IListWrapper<MyElements> yields MyElements again.
      return type.IsGenericType && type.GetGenericTypeDefinition() == typeof (IListWrapper<>)
               ? type.GetGenericArguments()[0]
               : type;
    }

    private Type GetRightType()
    {
      var attr = (ConfigurationCollectionAttribute) Attribute.GetCustomAttribute(_collectionType,
                                                                                 typeof (ConfigurationCollectionAttribute),
                                                                                 false);
      // Null when the collection has no attribute, which leaves CreateCollectionItemType with the
      // base editor's choice.
      return attr != null ? attr.ItemType : null;
    }

    protected override CollectionForm CreateCollectionForm()
    {
      var form = base.CreateCollectionForm();
      SetShowHelp(form);
      return form;
    }

    public override object EditValue(System.ComponentModel.ITypeDescriptorContext context, IServiceProvider provider, object value)
    {
      // The wrapper edits the collection in place, so the original object is returned rather than
      // the base result.
      Type t = typeof(IListWrapper<>).MakeGenericType(value.GetType());

      var instance = Activator.CreateInstance(t, value);

      base.EditValue(context, provider, instance);
      return value;
    }


    private void SetShowHelp(CollectionForm form)
    {
      // Reads the form's private propertyBrowser field through reflection so the description pane
      // can be switched on.
      var f = form.GetType().GetField("propertyBrowser",
                                      BindingFlags.IgnoreCase | BindingFlags.NonPublic |
                                      BindingFlags.Instance);
      var grid = (PropertyGrid) f.GetValue(form);

      if (grid != null)
        grid.HelpVisible = true;
    }

    private readonly Type _collectionType;
    private readonly Type _itemType;
  }

  public class CurrentTeamProjectEditor : ComboboxEditor
  {
    public CurrentTeamProjectEditor()
    {
    }
    
    internal override System.Collections.Generic.IEnumerable<ComboboxItem> GetItems(object currentValue)
    {
      // Each entry both shows and stores the application name taken from the configured
      // applications.
      return Config.ApplicationOptions.Tfs.ApplicationSettings.Applications.Select(a => new ComboboxItem()
                                                                                         {
                                                                                           Name = a.ApplicationName, 
                                                                                           Value = a.ApplicationName
                                                                                         });
    }

    internal override System.Type[] AllowedTypes
    {
      // Only string values open the list.
      get { return new[] { typeof (string) }; }
    }
  }
}
