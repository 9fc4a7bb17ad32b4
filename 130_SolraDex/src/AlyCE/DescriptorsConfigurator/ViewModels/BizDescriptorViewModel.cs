using EvreRia.AlyCE.DescriptorsConfigurator.Validators;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Tools.Controls.ViewModels;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    /// <summary>
    /// Edits the general data of a business descriptor: its name, component, base class and
    /// activation, and shows the result of its validation. Every change marks the descriptor as
    /// modified and raises "State".
    /// </summary>
    public class BizDescriptorViewModel : BaseViewModel
    {
        private readonly BizDescriptor _bizDescriptor;
        private MainViewModel.Biz_State _state;

        public BizDescriptorViewModel(BizDescriptor bizDescriptor, MainViewModel.Biz_State state)
        {
            _bizDescriptor = bizDescriptor;
            _state = state;
        }

        public BizDescriptor BizDescriptor
        {
            get { return _bizDescriptor; }
        }

        public MainViewModel.Biz_State State
        {
            get { return _state; }
            set { _state = value; OnPropertyChanged("State"); }
        }

        public bool IsNew
        {
            get { return _state == MainViewModel.Biz_State.New; }
        }

        public string BizName
        {
            get { return _bizDescriptor.BizName; }
            set { _bizDescriptor.BizName = value; Modified("BizName"); }
        }

        public string ComponentName
        {
            get { return _bizDescriptor.ComponentName; }
            set { _bizDescriptor.ComponentName = value; Modified("ComponentName"); }
        }

        public string BaseClassName
        {
            get { return _bizDescriptor.BaseClassName; }
            set { _bizDescriptor.BaseClassName = value; Modified("BaseClassName"); }
        }

        public string ActivationFullClassName
        {
            get { return Activation == null ? null : Activation.FullClassName; }
            set { if (Activation == null) return; Activation.FullClassName = value; Modified("ActivationFullClassName"); }
        }

        public string ActivationAssemblyName
        {
            get { return Activation == null ? null : Activation.AssemblyName; }
            set { if (Activation == null) return; Activation.AssemblyName = value; Modified("ActivationAssemblyName"); }
        }

        /// <summary>The validator's message for the descriptor, empty when it is valid.</summary>
        public string ValidationMessage
        {
            get { return BizDescriptorValidator.Check(_bizDescriptor); }
        }

        public bool IsValid
        {
            get { return string.IsNullOrEmpty(ValidationMessage); }
        }

        private Common.IActivationInfo Activation
        {
            get { return _bizDescriptor.TypeInfoDescriptor == null ? null : _bizDescriptor.TypeInfoDescriptor.Activation; }
        }

        private void Modified(string propertyName)
        {
            OnPropertyChanged(propertyName);
            OnPropertyChanged("ValidationMessage");
            OnPropertyChanged("IsValid");
            if (_state == MainViewModel.Biz_State.Load) _state = MainViewModel.Biz_State.Modified;
            OnPropertyChanged("State");
        }
    }
}
