namespace SolraDex.AlyCE.UI.Common.ViewModels
{
   using System;
   using System.ComponentModel;
   using System.ComponentModel.DataAnnotations;
   using System.Runtime.CompilerServices;
   using SolraDex.AlyCE.Shared.Diagnostics;
   using SolraDex.AlyCE.UI.Common.ComplexControl;
   using SolraDex.AlyCE.UI.Common.Services;

   /// <summary>
   /// Represents a base view model for <see cref="IComplexControl"/>.
   /// </summary>
   public abstract class BaseComplexControlViewModel : INotifyPropertyChanged, IDataErrorInfo, ICanHandleMessageContext, IDisposable
   {
      /// <summary>
      /// Represents the instance of <see cref="ILogManager"/> used for log operations.
      /// </summary>
      protected static readonly ILogManager Logger = SolraDex.AlyCE.Services.FrameworkServices.Logger;

      /// <summary>
      /// Service used to create a message context.
      /// </summary>
      private readonly IComplexControlService _service;

      private bool _disposed = false;

      /// <summary>
      /// Initializes a new instance of <see cref="BaseComplexControlViewModel"/> class.
      /// </summary>
      /// <param name="service">Service which can be used by the derived classes.</param>
      protected BaseComplexControlViewModel(IComplexControlService service)
      {
         if (service == null)
         {
            throw new ArgumentNullException("service");
         }

         _service = service;
      }

      bool ICanHandleMessageContext.HasMessageContext()
      {
         return _service.GetMessageContextService().HasMessageContext();
      }

      /// <summary>
      /// Creates a new instance of <see cref="IMessageContext"/>.
      /// </summary>
      /// <returns>A new instance of <see cref="IMessageContext"/>.</returns>
      public IDisposable MessageContext()
      {
         return _service.GetMessageContextService().MessageContext();
      }

      // Used by the control which wants to get notified when property has changed.
      /// <summary>
      /// Event raised on a property change.
      /// </summary>
      public event PropertyChangedEventHandler PropertyChanged;

      /// <summary>
      /// Notifies a change of the property the expression reads (for example () => Caption).
      /// </summary>
      protected void NotifyPropertyChanged<T>(System.Linq.Expressions.Expression<Func<T>> property)
      {
         var member = property == null ? null : property.Body as System.Linq.Expressions.MemberExpression;
         if (member == null)
         {
            throw new ArgumentException("Expected a property expression", "property");
         }

         NotifyPropertyChanged(member.Member.Name);
      }

      /// <summary>
      /// Method called to raise the <see cref="PropertyChanged"/> event.
      /// </summary>
      /// <param name="propertyName">Name of the property to notify</param>
      protected void NotifyPropertyChanged([CallerMemberName] string propertyName = null)
      {
         // CallerMemberName supplies the calling member's name. Empty is rejected too, so an
         // all-properties notification cannot be raised through this method.
         if (String.IsNullOrEmpty(propertyName))
         {
            throw new ArgumentNullException("propertyName");
         }

         // Copy the delegate to a local so a handler unsubscribing on another thread after the
         // null check cannot cause a NullReferenceException.
         PropertyChangedEventHandler pc = PropertyChanged;
         if (pc == null)
         {
            return;
         }

         PropertyChangedEventArgs e = new PropertyChangedEventArgs(propertyName);
         pc(this, e);
      }

      /// <summary>
      /// Method called to discover any error regarding a property value.
      /// </summary>
      /// <param name="propertyName">Name of the property to get the error for.</param>
      /// <returns>The <see cref="ValidationResult"/> instance containing error information.</returns>
      protected virtual ValidationResult Validate(string propertyName)
      {
         return ValidationResult.Success;
      }

      /// <summary>
      /// Gets the error message for the property with the given name.
      /// </summary>
      public string this[string propertyName]
      {
         get
         {
            ValidationResult valResult = this.Validate(propertyName);
            // ValidationResult.Success is null, so this is a null check. Any non-null result
            // counts as an error, and one with a null ErrorMessage yields null rather than
            // String.Empty.
            if (valResult != ValidationResult.Success)
            {
               return valResult.ErrorMessage;
            }

            // IDataErrorInfo treats an empty string as no error.
            return String.Empty;
         }
      }

      /// <summary>
      /// Gets an error information for this instance.
      /// </summary>
      public string Error
      {
         // Subclasses can return an object-level error by handling String.Empty in Validate.
         get { return this[String.Empty]; }
      }

      #region IDisposable overload

      /// <summary>
      /// Dispose pattern implementation. 
      /// </summary>
      public void Dispose()
      {
         this.InternalDispose(true);
         // Stops a finalizer declared in a subclass from running after explicit disposal.
         GC.SuppressFinalize(this);
      }

      private void InternalDispose(bool disposing)
      {
         // Repeated Dispose calls are no-ops, so each hook runs at most once on success.
         if (_disposed)
         {
            return;
         }

         if (disposing)
         {
            this.DisposeManagedResources();
         }

         // Runs whether or not disposing is true. InternalDispose is only called from Dispose,
         // with true.
         this.DisposeUnmanagedResources();
         // Set only after both hooks finish. If a hook throws, a later Dispose runs both hooks
         // again.
         _disposed = true;
      }

      /// <summary>
      /// Derived classes should implement this method when managed resources have been allocated.
      /// </summary>
      protected virtual void DisposeManagedResources()
      {
      }

      /// <summary>
      /// Derived classes should implement this method when unmanaged resources have been allocated.
      /// </summary>
      protected virtual void DisposeUnmanagedResources()
      {
      }

      #endregion
   }
}
