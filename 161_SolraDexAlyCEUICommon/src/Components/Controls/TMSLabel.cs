using System.Windows;

namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A text label; a click runs its command when it has one.
    /// </summary>
    public class TMSLabel : BaseCommandControl
    {
        /// <summary>
        /// Sent to the client as a number (the Visual Basic label alignment).
        /// </summary>
        public enum LabelAlignment
        {
            Left = 0,
            Right = 1,
            Center = 2
        }

        public static readonly DependencyProperty BackColorProperty = DependencyProperty.Register(
            "BackColor", typeof(string), typeof(TMSLabel), new PropertyMetadata(null, OnPropertyChanged));

        public string BackColor
        {
            get { return (string)GetValue(BackColorProperty); }
            set { TrySetValue(BackColorProperty, value); }
        }

        public string ForeColor { get; set; }

        public LabelAlignment Alignment { get; set; }
    }
}
