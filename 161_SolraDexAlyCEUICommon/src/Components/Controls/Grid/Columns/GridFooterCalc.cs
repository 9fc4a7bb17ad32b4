/*
 * Footer calculations for a grid column; None comes first, so it is the default value.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns
{
  public enum GridFooterCalc { None, Sum, Count, Max, Min, Avg };
}
