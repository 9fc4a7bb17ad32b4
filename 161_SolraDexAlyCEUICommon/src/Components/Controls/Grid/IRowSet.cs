namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid
{
  ///<summary>Interfaccia implementata dalle righe; serve a scrivere il valore di id e di level</summary>
  internal interface IRowSet
  {
    /// <summary>
    /// Internal setters for a row's id and level, so they stay hidden from the public IRow.
    /// </summary>
    void SetId(long id);
    void SetLevel(int level);
  }
}
