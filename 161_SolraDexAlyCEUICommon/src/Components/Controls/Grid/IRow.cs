/*
 * Grid row contract: values by column or by field name, display and group text, child rows, and a
 * long id with an int level.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid
{
  using System.Collections.Generic;
  using SolraDex.AlyCE.Shared;
  using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;

  public interface IRow : IGetPropertyValue
  {
    object GetValueByColumn(ICol colonna);
    object GetValueByField(string fieldName);
    string GetDisplayValue(ICol colonna);
    bool IsGrouping();
    string GetGroupText(ICol col);
    /// <summary>
    /// Settable, so the whole list of child rows can be replaced at once.
    /// </summary>
    IList<IRow> Children { get; set; }
    void SetDataByColumn(ICol col, object value);
    object GetContent();
    long Id { get; }
    int Level { get; }
    string FieldGrouping { get; }
  }

}
