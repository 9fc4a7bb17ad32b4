namespace SolraDex.AlyCE.UI.Common.Components.Controls.Panels
{
    /// <summary>
    /// A windowless item container, used to host forms in a form container.
    /// </summary>
    public class TMSContainer : BaseActiveItemContainer
    {
    }
}
