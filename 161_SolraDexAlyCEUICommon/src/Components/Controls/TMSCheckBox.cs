using System.Windows;

namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A check box: <see cref="Checked"/> is the bound state, a click on the client toggles it.
    /// </summary>
    public class TMSCheckBox : BaseValueControl
    {
        public static readonly DependencyProperty CheckedProperty = DependencyProperty.Register(
            "Checked", typeof(bool), typeof(TMSCheckBox), new PropertyMetadata(false, OnPropertyChanged));

        public bool Checked
        {
            get { return (bool)GetValue(CheckedProperty); }
            set { TrySetValue(CheckedProperty, value); }
        }

        public void Toggle()
        {
            Checked = !Checked;
        }
    }
}
