/*
 * Provides a base property-grid editor that shows a drop-down list of name/value entries and
 * returns the value of the entry the user picks. A subclass supplies the entries through GetItems
 * and the value types it accepts through AllowedTypes. EditValue fills one shared ListBox, opens
 * it through the editor service, and reads the selection once the drop-down closes. A click closes
 * the list, while Escape marks the edit as cancelled so the old value is kept.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing.Design;
using System.Linq;
using System.Windows.Forms;
using System.Windows.Forms.Design;

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors
{
  public abstract class ComboboxEditor : UITypeEditor
  {
    /// <summary>
    /// Built once and reused for every edit; EditValue clears and refills it each time.
    /// </summary>
    private readonly ListBox _combo;
    private IWindowsFormsEditorService _editorService;

    /// <summary>
    /// Set when Escape is pressed while the list is open, and reset before each drop-down, so a
    /// cancelled edit returns the old value instead of the highlighted entry.
    /// </summary>
    private bool _escKeyPressed;

    protected ComboboxEditor()
    {
      _combo = new ListBox();
      _combo.BorderStyle = BorderStyle.None;
      _combo.Click += Combo_Click;
      _combo.PreviewKeyDown += Combo_PreviewKeyDown;
    }

    protected virtual void Combo_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
    {
      if (e.KeyCode == Keys.Escape)
        _escKeyPressed = true;
    }

    protected virtual void Combo_Click(object sender, EventArgs e)
    {
      CloseDropDown();
    }

    protected void CloseDropDown()
    {
      if (_editorService != null)
        _editorService.CloseDropDown();
    }

    public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
    {
      return UITypeEditorEditStyle.DropDown;
    }

    internal abstract IEnumerable<ComboboxItem> GetItems(object currentValue);

    public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
    {
      // A value whose type is not in AllowedTypes is handed back untouched without opening the
      // list; a null value still opens it.
      if (value != null && !AllowedTypes.Contains(value.GetType()))
        return value;

      _editorService = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));

      if (_editorService != null)
      {
        _combo.Items.Clear();
        _combo.Items.AddRange((GetItems(value)).ToArray());
        _escKeyPressed = false;
        // Blocks until the drop-down closes, which Combo_Click triggers through CloseDropDown.
        _editorService.DropDownControl(_combo);

        if (!_escKeyPressed)
        {
          var item = _combo.SelectedItem as ComboboxItem;
          if (item != null)
            return item.Value;
        }

        return value;
      }

      // Without the editor service no list is shown, and the base editor decides the result.
      return base.EditValue(context, provider, value);
    }

    internal abstract Type[] AllowedTypes { get; }

    public override bool IsDropDownResizable
    {
      get { return true; }
    }


    internal class ComboboxItem
    {
      public string Name { get; set; }
      public object Value { get; set; }

      public override string ToString()
      {
        return Name;
      }
    }
  }
}
