using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Collections.Specialized;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Input;

using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.ViewModels;

namespace SolraDex.AlyCE.UI.Common.Binders
{
    /// <summary>
    /// Lega le proprietà di un ViewModel alle propietà dei componenti grafici.
    /// Requisiti:
    /// Ad ogni BindedProperty deve corrispondere una property di tipo DependencyProperty
    /// definita all'interno della classe del componete grafico.
    /// L'oggetto bounded deve implementare l'interfaccia INotifyCollectionChanged
    /// </summary>
    public class ModelBinder : IBinder, IBindable, IDisposable
    {
        /// <summary>
        /// Costanti
        /// </summary>
        private static readonly ILogManager Logger = FrameworkServices.Logger;

        #region dichiarazioni

        /// <summary>
        /// Array con la lista di tutti i componenti associati ad una proprietà
        /// </summary>
        private readonly IDictionary<string, IList<BaseComponent>> _items;

        /// <summary>
        /// Oggetto a cui andranno associati i componenti, cioè l'oggetto con le proprietà che andranno
        /// collegati a tali componenti grafici.
        /// </summary>
        private readonly INotifyPropertyChanged _boundedObject;

        /// <summary>
        /// numero di volte che il metodo è richiamato
        /// </summary>
        private static int _times;

        #endregion

        public ModelBinder(INotifyPropertyChanged obj)
        {
            if (obj == null)
                throw new ArgumentNullException("obj");

            _items = new Dictionary<string, IList<BaseComponent>>();
            _boundedObject = obj;

            // Handlers are hooked at construction, so the bound object holds a reference to this
            // binder until Dispose unhooks them.
            RegisterEvents();
        }

        /// <summary>
        /// Registra i gestori degli eventi
        /// </summary>
        private void RegisterEvents()
        {
            _boundedObject.PropertyChanged += OnPropertyChanged;

            // Collection notifications are optional; an object that does not implement
            // INotifyCollectionChanged only triggers passes on property changes.
            var items = _boundedObject as INotifyCollectionChanged;
            if (items != null)
                items.CollectionChanged += OnCollectionChanged;
        }

        /// <summary>
        /// De Registra i gestori degli eventi
        /// </summary>
        private void UnregisterEvents()
        {
            _boundedObject.PropertyChanged -= OnPropertyChanged;

            var items = _boundedObject as INotifyCollectionChanged;
            if (items != null)
                items.CollectionChanged -= OnCollectionChanged;
        }

        /// <summary>
        /// Viene soollevato quando una property viene modificata
        /// Verifica se il valore assunto da questa proprietà è tra quelli elencati
        /// nella property PropertyNamesToTriggerAfterRequerySuggested del ViewModel
        /// In caso affermativo il RequerySuggested non viene fatto per evitare
        /// un problema di performances, in caso di emsito negativo il RequerySuggested
        /// viene fatto
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="args"></param>
        private void OnPropertyChanged(object sender, PropertyChangedEventArgs args)
        {
            // The filter applies only when the bound object implements ICanHandleMessageContext;
            // any other object triggers a pass on every property change.
            var handleContext = _boundedObject as ICanHandleMessageContext;
            if (handleContext != null)
            {
                // While a message context is active, property changes never refresh the command
                // states.
                if (handleContext.HasMessageContext())
                {
                    return;
                }

                var viewModel = _boundedObject as BaseViewModel;
                if (viewModel != null)
                {
                    var propertyNamesToTrigger = viewModel.PropertyNamesToTriggerAfterRequerySuggested();
                    // These names are re-notified at the end of RequerySuggested; returning here
                    // keeps those notifications from starting another pass.
                    if (propertyNamesToTrigger.Contains(args.PropertyName))
                    {
                        return;
                    }
                }
            }

            RequerySuggested();
        }

        /// <summary>
        /// Viene soollevato quando la collection cambia
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="args"></param>
        private void OnCollectionChanged(object sender, NotifyCollectionChangedEventArgs args)
        {
            RequerySuggested();
        }

        /// <summary>
        /// Richima il RequerySuggested su tutti i commandControls;
        /// </summary>
        public void RequerySuggested()
        {
            // Every tracked component is visited, but only BaseCommandControl instances are
            // touched; components bound to plain properties are skipped.
            var commandControls = from i in _items.Keys from c in _items[i] select c;
            foreach (var control in commandControls)
            {
                // reintrepreta il commandAssociato in modo che richiami il metodo CanExecute
                var bindableCommand = control as BaseCommandControl;
                if (bindableCommand != null)
                {
                    // The command must be a DelegateCommand, otherwise the cast throws
                    // InvalidCastException.
                    var command = (DelegateCommand)bindableCommand.Command;
                    if (command != null)
                        command.OnCanExecuteChanged(bindableCommand);
                }
            }

            // Re-notifying these names is why OnPropertyChanged ignores them; otherwise each
            // notification that reaches that handler would start another full pass.
            var viewModel = _boundedObject as BaseViewModel;
            if (viewModel != null)
            {
                var propertyNamesToTrigger = viewModel.PropertyNamesToTriggerAfterRequerySuggested();
                foreach (var propertyName in propertyNamesToTrigger)
                {
                    // ricalcolo il binding
                    viewModel.NotifyPropertyChanged(propertyName, false);
                }
            }

            // The counter is static, so it counts passes across every ModelBinder instance, and
            // Interlocked keeps it exact when passes run on different threads.
            var current = Interlocked.Increment(ref _times);
            if (Logger.IsInfoEnabled())
            {
                Logger.Info("RequerySuggested: {0}", current);
            }
        }

        /// <summary>
        /// Restituisce l'istanza di un componente associato ad un bindingPath
        /// </summary>
        /// <param name="key"></param>
        /// <returns></returns>
        public BaseComponent GetComponent(string key)
        {
            if (string.IsNullOrEmpty(key))
                throw new ArgumentNullException("key");

            if (!_items.ContainsKey(key))
                throw new ArgumentException(string.Format("property not registered: {0}", key));

            // più componenti potrebbero utilizzare la stessa path di binding. Quello che in questa
            // funzione deve necessariamente fare è restituire solo ed esclusivamente un solo
            // componente. Al momento mi serve per $tzPropertyGrig.RecordsGrid
            // (transazioniGriglietta). La decido di selezionare per prima, ci saranno degli
            // errori? Spero di no.
            return _items[key].First();
        }

        /// <summary>
        /// Aggiunto un componente grafico alla collezione
        /// </summary>
        /// <param name="component"></param>
        /// <param name="config"></param>
        public IBinder Add(BaseComponent component, BaseBindingConfig config)
        {
            if (component == null)
                throw new ArgumentNullException("component");

            if (config == null)
                throw new ArgumentNullException("config");

            // Each config type that matches is applied; a config matching neither is ignored
            // without error.
            BasePropertyBindingConfig pconfig = config as BasePropertyBindingConfig;
            if (pconfig != null)
                InternalAdd(component, pconfig);

            BaseCommandPropertyBindingConfig cpconfig = config as BaseCommandPropertyBindingConfig;
            if (cpconfig != null)
                InternalAdd(component, cpconfig);

            return this;
        }

        /// <summary>
        /// Aggiunge un componente alla collection
        /// </summary>
        /// <param name="component"></param>
        /// <param name="config"></param>
        private void InternalAdd(BaseComponent component, BasePropertyBindingConfig config)
        {
            if (component == null)
                throw new ArgumentNullException("component");

            if (config == null)
                throw new ArgumentNullException("config");

            try
            {
                // BeforeApply runs before the binding exists and AfterApply only after the
                // component is tracked; if any step throws, the component is not tracked.
                config.BeforeApply(component);

                var dp = config.Property;
                var bindingPath = config.BindingPath;
                var mode = config.BindingMode;
                var binding = new Binding(bindingPath)
                {
                    Source = _boundedObject,
                    Mode = mode,
                    ConverterCulture = Thread.CurrentThread.CurrentUICulture,
                };

                var rules = binding.ValidationRules;
                foreach (var rule in config.CreateValidationRules())
                {
                    rules.Add(rule);
                }

                binding.Converter = config.CreateConverter();

                // The validation rules and the converter are set before SetBinding because a
                // binding cannot be changed once it is in use.
                SetBinding(component, dp, binding);

                // tracco la properties per notificarle successivamente quando la collection
                // associata cambia
                AddToTrakedItems(component, bindingPath);

                config.AfterApply(component);
            }
            catch (Exception ex)
            {
                Logger.Error("ModelBinder binding error");
                Logger.Error(ex);
                // A bare throw keeps the original stack trace after logging.
                throw;
            }
        }

        /// <summary>
        /// Aggiunge un componente alla collection
        /// </summary>
        /// <param name="component"></param>
        /// <param name="config"></param>
        private void InternalAdd(BaseComponent component, BaseCommandPropertyBindingConfig config)
        {
            if (component == null)
                throw new ArgumentNullException("component");

            if (config == null)
                throw new ArgumentNullException("config");

            config.BeforeApply(component);

            var dp = config.Property;
            var executeMethodName = config.ExecuteAction;
            var canExecuteMethodName = config.CanExecuteFunc;
            ICommand command = null;

            Binding binding;
            try
            {
                var executeMethod = GetMethod(executeMethodName);
                dynamic commandExecute = CreateAction(executeMethod);

                // Verifica la presenza del metodo CanExecuteFunc: se non esiste non vengono analizzati
                // i parametri ed il valore di ritorno perchè viene creato il delegato di default.
                if (!string.IsNullOrEmpty(canExecuteMethodName))
                {
                    var canExecuteMethod = GetMethod(canExecuteMethodName);
                    dynamic canExecuteFunc = CreateFunc(canExecuteMethod, executeMethod);
                    command = new DelegateCommand(commandExecute, canExecuteFunc);
                }
                else
                {
                    command = new DelegateCommand(commandExecute);
                }
            }
            // Comportamento predefinito: se non viene trovato il metodo della ExecuteAction si disabilita il bottone
            // è facilitato il lavoro dello sviluppatore non dovendo aggiungere necessariamente condizioni di visualizzazione.
            catch (MissingMethodException ex)
            {
                Logger.Error(ex);
                BaseCommandControl commandControl = (BaseCommandControl)component;
                commandControl.IsOperation = false;
            }


            // legare alla command le proprietà di tutti i componenti grafici coinvolti in questa command
            binding = new Binding(".")
            {
                Mode = BindingMode.OneWay,
                Source = command,
                ConverterCulture = Thread.CurrentThread.CurrentUICulture,
            };

            // The method name is passed because "." would say nothing in the config error.
            SetBinding(component, dp, binding, executeMethodName);

            // tracco la properties per notificarle successivamente quando la collection
            // associata cambia
            AddToTrakedItems(component, executeMethodName);

            config.AfterApply(component);
        }

        private static void SetBinding(BaseComponent component, DependencyProperty dp, Binding binding, string actualBindingPathForConfigError = null)
        {
            BindingExpressionBase bindingExpression = BindingOperations.SetBinding(component, dp, binding);
            // The status is read right after the binding is set, so only update errors present at
            // that moment are flagged. Other statuses, such as an unresolved path, count as valid.
            var isValid = bindingExpression.Status != BindingStatus.UpdateSourceError &&
                          bindingExpression.Status != BindingStatus.UpdateTargetError;

            if (isValid)
            {
                return;
            }

            var pathForConfigError = actualBindingPathForConfigError ?? binding.Path.Path;
            // The error is recorded on the component instead of thrown, so binding goes on for the
            // other controls.
            component.ConfigError = string.Format("Binding error: {0}", pathForConfigError);
        }

        /// <summary>
        /// Traccia le trazione delle properties in oggetto
        /// In questo modo successivamente si può chiamare il metodo NotifyPropertyChanged
        /// per notificarle alla UI che fa fede al binding
        /// </summary>
        /// <param name="component"></param>
        /// <param name="bindingPath"></param>
        private void AddToTrakedItems(BaseComponent component, string bindingPath)
        {
            if (component == null)
                throw new ArgumentNullException("component");

            if (string.IsNullOrEmpty(bindingPath))
                throw new ArgumentNullException("bindingPath");

            // The same component can be added more than once under one path; each entry is
            // notified again on every pass.
            if (!_items.ContainsKey(bindingPath))
                _items.Add(bindingPath, new List<BaseComponent>());

            _items[bindingPath].Add(component);
        }

        /// <summary>
        /// Restituisce la MethodInfo del metodo selezionato per il componente.
        /// </summary>
        /// <param name="methodName"></param>
        /// <returns></returns>
        private MethodInfo GetMethod(string methodName)
        {
            if (string.IsNullOrEmpty(methodName))
                throw new ArgumentNullException("methodName");

            // Type.GetMethod throws AmbiguousMatchException when the name has overloads, so each
            // action name must be unique on the bound type.
            var method = _boundedObject.GetType().GetMethod(
                methodName, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public);

            if (method != null)
                return method;

            throw new MissingMethodException(string.Format("action not found: {0}", methodName));
        }

        private object CreateAction(MethodInfo method)
        {
            if (method == null)
                throw new ArgumentNullException("method");

            var parameters = method.GetParameters();
            int nParameters = parameters.Length;
            string message;

            if (method.ReturnType != typeof(void))
            {
                var msg = string.Format("Il valore di ritorno deve essere void: la ExecuteAction può avere da 0 a 1 parametro e restituire void: " +
                                        "travati {0} parametri nel metodo {1} dell'oggetto {2}, il suo ritorno è {3}",
                                        nParameters, method, _boundedObject.GetType(), method.ReturnType);
                Logger.Error(msg);
                throw new ArgumentException(msg);
            }

            if (nParameters == 0)
                return (Action)Delegate.CreateDelegate(typeof(Action), _boundedObject, method, true);

            // The single parameter must be declared as object, since the delegate passes an
            // object; a narrower parameter type fails to bind.
            if (nParameters == 1)
                return (Action<object>)Delegate.CreateDelegate(typeof(Action<object>), _boundedObject, method, true);

            message = string.Format("Numero parametri non corretto: la ExecuteAction può avere da 0 a 1 parametro e restituire void: " +
                                    "travati {0} parametri nel metodo {1} dell'oggetto {2}, il suo ritorno è {3}",
                                     nParameters, method, _boundedObject.GetType(), method.ReturnType);
            Logger.Error(message);
            throw new ArgumentException(message);
        }

        private object CreateFunc(MethodInfo method, MethodInfo action)
        {
            if (method == null)
                throw new ArgumentNullException("method");

            if (action == null)
                throw new ArgumentNullException("action");

            var parameters = method.GetParameters();
            var actionParameters = action.GetParameters();
            int nParameters = parameters.Length;
            int nActionParameters = actionParameters.Length;
            string message;

            // The parameter counts must match, so a parameterless action pairs with Func<bool> and
            // a one-parameter action with Func<object, bool>.
            if (nParameters != nActionParameters)
            {
                var msg = string.Format("Numero parametri non corretto: la ExecuteAction e la CanExecuteAction devono avere lo " +
                                        "stesso numero di parametri: la CanExecuteAction può avere da 0 a 1 parametro e restituire un bool: travati {0} " +
                                        "parametri nel metodo {1} dell'oggetto {2}, il suo ritorno è {3}, numero di parametri trovati nella ExecuteAction:{4}",
                                        nParameters, method, _boundedObject.GetType(), method.ReturnType, nActionParameters);
                Logger.Error(msg);
                throw new ArgumentException(msg);
            }

            // The return type must be exactly bool; no conversion is applied.
            if (method.ReturnType != typeof(bool))
            {
                var msg = string.Format("Il valore di ritorno deve essere boolean: la CanExecuteAction può avere da 0 a 1 parametro e " +
                                        "restituire un bool: travati {0} parametri nel metodo {1} dell'oggetto {2}, il suo ritorno è {3}",
                                        nParameters, method, _boundedObject.GetType(), method.ReturnType);
                Logger.Error(msg);
                throw new ArgumentException(msg);
            }

            if (nParameters == 0)
                return (Func<bool>)Delegate.CreateDelegate(typeof(Func<bool>), _boundedObject, method);

            if (nParameters == 1)
                return (Func<object, bool>)Delegate.CreateDelegate(typeof(Func<object, bool>), _boundedObject, method);

            message = string.Format("Numero parametri non corretto: la CanExecuteAction può avere da 0 a 1 parametro e restituire un bool: " +
                                    "travati {0} parametri nel metodo {1} dell'oggetto {2}, il suo ritorno è {3}",
                                    nParameters, method, _boundedObject.GetType(), method.ReturnType);
            Logger.Error(message);
            throw new ArgumentException(message);
        }

        #region IDispose implementation

        /// <summary>
        /// Implementazione di IDisposable
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// E' disposed?
        /// </summary>
        private bool _disposed;

        /// <summary>
        /// Metodo centrale del dispose
        /// </summary>
        /// <param name="disposing"></param>
        protected void Dispose(bool disposing)
        {
            // Later calls return at once, so the events are unhooked only once.
            if (_disposed)
                return;

            if (disposing)
            {
                DisposeManagedResources();
            }
            DisposeUnmanagedResources();

            _disposed = true;
        }

        /// <summary>
        /// Viene sovrascritto per lo smaltimenteo delle risorse managed
        /// </summary>
        protected virtual void DisposeManagedResources()
        {
            // Only the event handlers are released; the tracked components stay in the dictionary.
            UnregisterEvents();
        }

        /// <summary>
        /// Metodo chiamato se ci sono delle risorse unmanaged da smaltire
        /// </summary>
        protected virtual void DisposeUnmanagedResources()
        {

        }

        #endregion
    }
}
