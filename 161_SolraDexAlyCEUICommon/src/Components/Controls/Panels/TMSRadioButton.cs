namespace SolraDex.AlyCE.UI.Common.Components.Controls.Panels
{
    /// <summary>
    /// A radio button of a <see cref="TMSRadioButtons"/> group.
    /// </summary>
    public class TMSRadioButton : BaseSelectedItem
    {
    }
}
