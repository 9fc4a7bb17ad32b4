/*
 * Base view model for a form container. It keeps the container, exposes the container's inner
 * forms and view models by index, and tracks which item is active. Setting ActiveItem to a new
 * value does three things in order: it raises the property-change notification, it calls the
 * subclass hook, and it informs the container.
 */
using System;
using SolraDex.AlyCE.Common.Extensions;
using SolraDex.AlyCE.Common.Validation;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Parameters;
using SolraDex.AlyCE.UI.Common.Controllers;
using SolraDex.AlyCE.UI.Common.Notifications;
using SolraDex.AlyCE.UI.Common.ViewModels;

namespace SolraDex.AlyCE.UI.Common.Forms
{
    public abstract class BaseFormContainerViewModel : BaseViewModel
    {
        private readonly BaseFormContainer _formContainer;

        protected BaseFormContainerViewModel(BaseFormContainer formContainer)
            : base(formContainer)
        {
            if (formContainer == null)
                throw new ArgumentNullException("formContainer");
            _formContainer = formContainer;
        }

        private int _activeItem;

        protected BaseForm GetInnerForm(int index)
        {
            return _formContainer.GetInnerForm(index);
        }

        protected BaseViewModel GetInnerViewModel(int index)
        {
            return _formContainer.GetInnerViewModel(index);
        }

        public int ActiveItem
        {
            get { return _activeItem; }
            set
            {
                // Assigning the current index again returns here, so no notification, hook or
                // container call runs for a repeated value.
                if (Equals(_activeItem, value))
                    return;
                _activeItem = value;
                NotifyPropertyChanged("ActiveItem");
                ActiveItemChanged();
                _formContainer.ActiveItemChanged(value);
            }
        }

        protected abstract void ActiveItemChanged();
    }
}
