namespace SolraDex.AlyCE.UI.Common.Descriptors.Base
{
  /// <summary>
  /// The kind of link; Both covers get and set together.
  /// </summary>
  public enum LinkType
  {
    GetLink,
    SetLink,
    Both,
    Binding,
    Shortcuts
  }
}
