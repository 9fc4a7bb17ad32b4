/*
 * Abstract window that subclasses implement to show an entity, given its key and entity info.
 */
using System.Windows;

using DevExpress.Xpf.Core;

using SolraDex.AlyCE.DomainModel;

namespace SolraDex.AlyCE.Presentation.WPF
{
    public abstract class LayoutWindowBase : Window
    {
        public abstract void Show(BaseKey key, EntityInfo entityInfo);
    }
}
