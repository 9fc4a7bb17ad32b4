/*
 * Hosts other forms inside one container control and keeps the outer form's caption and layout in
 * step with them. Setup builds the container and view model through the two abstract factories,
 * binds the container's active item to the view model's "ActiveItem" property, then sets the data
 * context. ViewModel and AddFormItem therefore work only after Setup has run.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.Linq;
using System.Windows;
using System.Windows.Forms;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Controllers.Panels;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Common.ViewModels;

namespace SolraDex.AlyCE.UI.Common.Forms
{
    public abstract class BaseFormContainer : BaseForm
    {
        protected BaseContainerControl Container { get; private set; }

        public override void Setup()
        {
            // The container has to exist before it is added and bound. AddFormItem throws while it
            // is still null.
            Container = CreateFormContainer();

            AddControl(Container);

            BaseFormContainerViewModel viewModel = CreateFormContainerViewModel();
            Binder = new ModelBinder(viewModel);
            Binder.Add(Container, new ActiveItemPropertyBindingConfig("ActiveItem"));

            DataContext = viewModel;
        }

        protected BaseFormContainerViewModel ViewModel
        {
            get { return (BaseFormContainerViewModel) DataContext; }
        }

        protected abstract BaseContainerControl CreateFormContainer();

        protected abstract BaseFormContainerViewModel CreateFormContainerViewModel();

        /// <summary>
        /// Wraps the form in a new borderless item of type T and adds it to the container. The item
        /// is returned so callers can adjust it further.
        /// </summary>
        protected virtual T AddFormItem<T>(BaseForm form)
            where T : TMSItem, new()
        {
            if (form == null)
            {
                throw new ArgumentNullException("form");
            }
            if (Container == null)
            {
                throw new ArgumentException("container");
            }

            var item = new T { HasBorder = false };

            item.Form = form;

            Container.AddControl(item);

            return item;
        }

        protected internal BaseForm GetInnerForm(int index)
        {
            // Only controls that hold a form are counted. Index 0 is the first such control in
            // AllControls order, not the first control overall.
            var controls = this.AllControls().OfType<IFormContainer>().Where(f => f.Form != null);

            // A negative or too-large index gives null rather than throwing.
            var ctrl = controls.ElementAtOrDefault(index);
            if (ctrl != null)
            {
                return ctrl.Form;
            }

            return null;
        }

        protected internal BaseViewModel GetInnerViewModel(int index)
        {
            BaseForm form = GetInnerForm(index);
            if (form == null)
            {
                return null;
            }

            return form.DataContext as BaseViewModel;
        }

        protected internal virtual void ActiveItemChanged(int index)
        {
            BaseForm form = GetInnerForm(index);
            if (form == null)
            {
                return;
            }

            // The outer caption follows the active inner form. An index with no form leaves the
            // caption as it was.
            using (MessageContext())
            {
                Caption = form.Caption;
            }
        }

        protected void SetToFormSize(BaseForm innerForm, bool adapt)
        {
            // With adapt set, the current layout grows to include the inner form's layout.
            // Otherwise the inner form's layout info replaces it outright.
            if (adapt)
            {
                ((ILayoutInfoSet)LayoutInfo).ExpandToInclude(innerForm.LayoutInfo);
            }
            else
            {
                LayoutInfo = innerForm.LayoutInfo;
            }

            // An unmodified layout skips both the relayout and the update sent through the host
            // controller.
            if (!LayoutInfo.Modified)
            {
                return;
            }

            DoLayout();
            Host.CreateController(this).SendComputedLayoutDataUpdates();
        }
    }
}
