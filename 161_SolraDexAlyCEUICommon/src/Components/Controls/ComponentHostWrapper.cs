/*
 * Lets a BaseContainerControl act as the component host for the components inside it. Adding a
 * component makes it a control of the container and records its id on the container's form.
 * Lookups, messages and controllers for anything other than a form are forwarded to the
 * container's own Host. Most members first require the container to be an IFormContainer with a
 * non-null Form. A nested BaseForm gets a WrappedFormController, which forwards program start,
 * caller notification and message creation to a controller obtained from the outer host, and
 * refuses or ignores the other calls.
 */
using System;
using System.Collections.Generic;

namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    using Controllers;
    using Messages;
    using Programs;
    using SolraDex.AlyCE.UI.Shared.Messages;

    #region ComponentHostWrapper Class

    internal class ComponentHostWrapper : IComponentHost
    {
        #region Private Readonly Fields

        private readonly BaseContainerControl _parent;

        #endregion

        #region Constructor

        public ComponentHostWrapper(BaseContainerControl parent)
        {
            if (parent == null)
            {
                throw new ArgumentNullException("parent");
            }

            this._parent = parent;
        }

        #endregion

        #region Private Methods

        private void CheckValidAsFormContainer()
        {
            // The cast throws InvalidCastException when the container is not an IFormContainer at
            // all; a form container with no Form gets NotSupportedException instead.
            if (((IFormContainer)this._parent).Form == null)
            {
                throw new NotSupportedException("Method should never be called when BaseContainerControl isn't a FormContainer!");
            }
        }
        #endregion

        #region IComponentHost members

        public Guid Id
        {
            // The host's identity is the container's own Id, returned without the form check.
            get { return this._parent.Id; }
        }

        public IEnumerable<Guid> GetComponents()
        {
            // Enumerating the hosted components is not supported through this wrapper.
            throw new NotSupportedException("Method should never be called!");
        }

        public void SendMessage(ProteoMessage msg)
        {
            this.CheckValidAsFormContainer();
            this._parent.Host.SendMessage(msg);
        }

        public IBaseController CreateController(BaseComponent component)
        {
            this.CheckValidAsFormContainer();
            IComponentHost parentController = this._parent.Host;

            // A BaseForm gets a wrapper around the container instead of a controller from the
            // outer host; any other component gets the outer host's controller.
            var pForm = component as BaseForm;

            if (pForm != null)
            {
                return new WrappedFormController(this._parent, pForm);
            }

            return parentController.CreateController(component);
        }

        public void AddComponent(BaseComponent component)
        {
            this.CheckValidAsFormContainer();
            // A component that is not a BaseControl makes this cast throw. The control is added to
            // the container first, and then its id is recorded on the form.
            var control = (BaseControl)component;
            this._parent.AddControl(control);
            ((IFormContainer)this._parent).Form.AddComponentReference(control.Id);
        }

        public bool TryGetComponent(Guid id, out BaseComponent component)
        {
            this.CheckValidAsFormContainer();
            return this._parent.Host.TryGetComponent(id, out component);
        }

        public void Remove(IContainerControl container)
        {
            // Only the form check runs; nothing is removed.
            this.CheckValidAsFormContainer();
        }

        public void Dispose()
        {
            // Disposing this host disposes the wrapped container itself.
            this._parent.Dispose();
        }
        #endregion

        #region WrappedFormController Class

        internal class WrappedFormController : IFormController
        {
            #region Private Readonly Fields

            private readonly BaseContainerControl _parent;
            private readonly BaseForm _form;

            #endregion

            #region Constructor

            public WrappedFormController(BaseContainerControl parent, BaseForm form)
            {
                if (parent == null)
                {
                    throw new ArgumentNullException("parent");
                }

                if (form == null)
                {
                    throw new ArgumentNullException("form");
                }

                this._parent = parent;
                this._form = form;
            }

            #endregion

            #region Private Members

            private IFormController ActualController
            {
                get
                {
                    // Each read calls CreateController on the container's host again, and the
                    // result is not cached between forwarded calls.
                    return (IFormController)this._parent.Host.CreateController(this._form);
                }
            }

            private static void ThrowEx()
            {
                throw new NotSupportedException("Should never be called!");
            }
            #endregion

            #region IFormController members

            public void StartProgram(StartProgramInfo info)
            {
                this.ActualController.StartProgram(info);
            }

            public void NotifyDataToCallerProgram(ProteoMessage msg)
            {
                this.ActualController.NotifyDataToCallerProgram(msg);
            }

            public IEnumerable<VBRenderAction> ComputeLayoutDataUpdates()
            {
                // Because this is an iterator, the exception is raised only when enumeration
                // starts, not when the method is called; CreateAddParts and CreateDelParts behave
                // the same way.
                ThrowEx();
                yield break;
            }

            #endregion

            #region WrappedFormController ICanHandleGestioniCollegate members

            public ProteoMessage CreateMessage()
            {
                return this.ActualController.CreateMessage();
            }

            public bool CanCreateAddParts
            {
                // Both part-creation flags report false.
                get { return false; }
            }

            public bool CanCreateDelParts
            {
                get { return false; }
            }

            public IEnumerable<VBRenderAction> CreateAddParts()
            {
                ThrowEx();
                yield break;
            }

            public IEnumerable<VBRenderAction> CreateDelParts()
            {
                ThrowEx();
                yield break;
            }

            public void Receive(object action)
            {
                // Receive, SendProperty, SendSetFocus and SendEop throw NotSupportedException as
                // soon as they are called.
                ThrowEx();
            }

            public void SendProperty(string key, object val)
            {
                ThrowEx();
            }

            public void SendSetFocus()
            {
                ThrowEx();
            }

            public void SendEop(Models.OperationInfo operation)
            {
                ThrowEx();
            }

            /// <summary>
            /// Open, HideLoader and Close do nothing.
            /// </summary>
            public void Open()
            {
            }

            public void HideLoader()
            {
            }

            public void Close()
            {
            }

            public void SendDataToCallerProgram()
            {
                // The callback comes from the container; when it is null, no data is sent.
                Action sendDataToCallerProgram = ((IFormContainer)this._parent).SendDataToCallerProgram;
                if (sendDataToCallerProgram != null)
                {
                    sendDataToCallerProgram();
                }
            }

            #endregion
        }
        #endregion
    }
    #endregion
}
