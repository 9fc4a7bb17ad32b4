namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// The status bar line of the client (the "infoline"): Show sends <see cref="BaseMessageControl.Message"/>.
    /// </summary>
    public class TMSStatusBar : BaseMessageControl
    {
    }
}
