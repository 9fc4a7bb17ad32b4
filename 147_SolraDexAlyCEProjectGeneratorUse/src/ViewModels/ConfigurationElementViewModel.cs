namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels
{
    using System.Collections.ObjectModel;
    using System.Windows;
    using System.Windows.Media;

    /// <summary>
    /// A node of the settings tree: its header, the configuration element it edits (Tag) and the
    /// nodes of its child elements.
    /// </summary>
    public class ConfigurationElementViewModel : BaseViewModel
    {
        private ImageSource _imgSource;
        private FontWeight _fontWgt = FontWeights.Normal;

        public ConfigurationElementViewModel(string header, object tag, ConfigurationElementViewModel parent)
        {
            Header = header;
            Tag = tag;
            Parent = parent;
            Children = new ObservableCollection<ConfigurationElementViewModel>();
        }

        public string Header { get; private set; }
        public object Tag { get; private set; }
        public ConfigurationElementViewModel Parent { get; private set; }
        public ObservableCollection<ConfigurationElementViewModel> Children { get; private set; }

        public ImageSource ImgSource
        {
            get { return _imgSource; }
            set { _imgSource = value; OnPropertyChanged("ImgSource"); }
        }

        public FontWeight FontWgt
        {
            get { return _fontWgt; }
            set { _fontWgt = value; OnPropertyChanged("FontWgt"); }
        }
    }
}
