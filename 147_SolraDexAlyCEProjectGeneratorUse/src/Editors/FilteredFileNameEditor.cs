/*
 * Lets a property grid pick an existing file through an open-file dialog. The dialog's title and
 * filter come from the property's DisplayNameAttribute and FileNameFilterAttribute. The chosen
 * path replaces the value, and a cancelled dialog leaves the result to the base editor.
 */
using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Linq;
using System.Windows.Forms;

using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Model;

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Editors
{
  public class FilteredFileNameEditor : UITypeEditor
  {
    /// <summary>
    /// One dialog is kept per editor, so a title or filter set during an earlier edit stays in
    /// place when the current property lacks that attribute.
    /// </summary>
    private readonly OpenFileDialog _ofd = new OpenFileDialog();

    public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
    {
      return UITypeEditorEditStyle.Modal;
    }

    public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
    {
      _ofd.ValidateNames = true;
      _ofd.Multiselect = false;
      _ofd.CheckFileExists = true;

      if (context.PropertyDescriptor != null)
      {
        // SingleOrDefault throws if the property carries more than one attribute of this type.
        var dname = context.PropertyDescriptor.Attributes.OfType<DisplayNameAttribute>().SingleOrDefault();
        if (dname != null)
        {
          _ofd.Title = string.Format("Open {0}", dname.DisplayName);
        }
        var fattr = context.PropertyDescriptor.Attributes.OfType<FileNameFilterAttribute>().SingleOrDefault();
        if (fattr != null)
        {
          _ofd.Filter = fattr.Filter;
        }
      }

      if (value != null)
      {
        _ofd.FileName = FileUtils.GetFileName(value.ToString());
      }

      if (_ofd.ShowDialog() == DialogResult.OK)
      {
        return _ofd.FileName;
      }

      return base.EditValue(context, provider, value);
    }
  }
}
