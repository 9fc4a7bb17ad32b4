using System.ComponentModel;
using SolraDex.AlyCE.Tools.Controls.Messaging;

namespace SolraDex.AlyCE.Tools.Controls.ViewModels
{
    /// <summary>
    /// Base of the editor's view models: property-change notification, the edit operations a view
    /// can offer (create, save, delete, close) and the working/error status notifications.
    /// </summary>
    public abstract class BaseViewModel : INotifyPropertyChanged
    {
        public event PropertyChangedEventHandler PropertyChanged;

        protected virtual void OnPropertyChanged(string propertyName)
        {
            var handler = PropertyChanged;
            if (handler != null) handler(this, new PropertyChangedEventArgs(propertyName));
        }

        public virtual void Create()
        {
        }

        public virtual bool CanSave()
        {
            return true;
        }

        public virtual void Save()
        {
        }

        public virtual bool CanDelete()
        {
            return false;
        }

        public virtual bool Delete()
        {
            return false;
        }

        public virtual bool CanClose()
        {
            return true;
        }

        protected virtual void WorkingStatusUpdated(WorkingNotificationMessage message)
        {
        }

        protected virtual void ErrorStatusUpdated(ErrorNotificationMessage message)
        {
        }
    }

    /// <summary>View model of a dialog that is confirmed or cancelled.</summary>
    public abstract class SimpleSelectorViewModel : BaseViewModel
    {
        public virtual bool CanConfirm()
        {
            return true;
        }
    }
}
