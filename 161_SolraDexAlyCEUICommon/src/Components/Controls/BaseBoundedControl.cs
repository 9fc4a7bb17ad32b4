namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A control that shows a value bound to the view model, next to a caption label (the value
    /// controls: text, date, check box, combo box, lookup...).
    /// </summary>
    public abstract class BaseBoundedControl : BaseControl
    {
    }
}
