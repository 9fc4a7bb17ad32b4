using SolraDex.AlyCE.Tools.Controls.ViewModels;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    /// <summary>
    /// Panel shown when no property, relation or entity is selected: only a message. Setting a
    /// non-empty message also raises "EmptyPropertyInfoViewModel", which tells the owners that the
    /// empty panel is now the one shown.
    /// </summary>
    public class EmptyPropertyInfoViewModel : BaseViewModel
    {
        private string _message;

        public EmptyPropertyInfoViewModel(string message)
        {
            _message = message;
        }

        public string Message
        {
            get { return _message; }
            set
            {
                _message = value;
                OnPropertyChanged("Message");
                OnPropertyChanged("IsVisible");
                if (!string.IsNullOrEmpty(value))
                    OnPropertyChanged("EmptyPropertyInfoViewModel");
            }
        }

        public bool IsVisible
        {
            get { return !string.IsNullOrEmpty(_message); }
        }
    }
}
