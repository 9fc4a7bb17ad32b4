using System.Windows;
using SolraDex.AlyCE.UI.Common.Components.Controls.Menu;

namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A push button: a caption, an image or both, as Style says; a click runs its command. Its
    /// context menu starts empty.
    /// </summary>
    public class TMSButton : BaseCommandControl, IWithContextMenu
    {
        public TMSButton()
            : this(false)
        {
        }

        public TMSButton(bool isOperation)
        {
            IsOperation = isOperation;
            ContextMenu = new TMSContextMenu();
        }

        public TMSContextMenu ContextMenu { get; private set; }

        /// <summary>
        /// Sent to the client as a number; Normal (= Text = Default) is the plain caption button.
        /// </summary>
        public enum ButtonStyle
        {
            Normal = 0,
            Text = Normal,
            Default = Normal,
            Image = 1,
            ImageAndText = 2,
            ImageOnly = 3,
            ImageWithoutBorder = 4,
            IconWithFrame = 5,
            Small = 6,
            RoundedImageOnly = 7,
            SquaredTextAndImage = 8,
            ToolBarBtnLeft = 9
        }

        public enum ButtonImageAlignment
        {
            Left = 0,
            Center = 1,
            ImageCentred = Center,
            Right = 2
        }

        public static readonly DependencyProperty ImageProperty = DependencyProperty.Register(
            "Image", typeof(string), typeof(TMSButton), new PropertyMetadata(null, OnPropertyChanged));

        public static readonly DependencyProperty ImageAlignmentProperty = DependencyProperty.Register(
            "ImageAlignment", typeof(ButtonImageAlignment), typeof(TMSButton), new PropertyMetadata(ButtonImageAlignment.Left, OnPropertyChanged));

        public static readonly DependencyProperty StyleProperty = DependencyProperty.Register(
            "Style", typeof(ButtonStyle), typeof(TMSButton), new PropertyMetadata(ButtonStyle.Normal, OnPropertyChanged));

        public string Image
        {
            get { return (string)GetValue(ImageProperty); }
            set { TrySetValue(ImageProperty, value); }
        }

        public ButtonImageAlignment ImageAlignment
        {
            get { return (ButtonImageAlignment)GetValue(ImageAlignmentProperty); }
            set { TrySetValue(ImageAlignmentProperty, value); }
        }

        public ButtonStyle Style
        {
            get { return (ButtonStyle)GetValue(StyleProperty); }
            set { TrySetValue(StyleProperty, value); }
        }

        public ImageDimension ImageDimension { get; set; }
    }
}
