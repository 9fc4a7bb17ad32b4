namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A control whose bindings another control copies (a grid whose data, rows and position a
    /// pager or toolbar binds to as well), see <see cref="ICanSubscribeSetBinding"/>.
    /// </summary>
    public interface ICanHandleSetBinding
    {
    }
}
