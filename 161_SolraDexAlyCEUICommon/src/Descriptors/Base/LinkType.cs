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
    Shortcuts,
    // The names the UI descriptions (164) give the same links: "get" and "set" of a control, both,
    // the shortcuts link, and the update a lookup asks of the value control it is paired with.
    Get = GetLink,
    Set = SetLink,
    InputOnly = GetLink,
    OutputOnly = SetLink,
    TwoWays = Both,
    Update = Both,
    ToShortcut = Shortcuts
  }
}
