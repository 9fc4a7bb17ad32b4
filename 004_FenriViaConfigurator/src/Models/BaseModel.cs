using System.ComponentModel;
using System.Runtime.CompilerServices;

namespace FenriVia.Configurator.Models
{
    /// <summary>
    /// Modello di base
    /// </summary>
    public abstract class BaseModel : INotifyPropertyChanged
    {
        private bool _changed;
        
        /// <summary>
        /// Se True è stata effettuata una modifica 
        /// </summary>
        public bool Changed
        {
            get { return _changed; }
            // Only code in this assembly can set Changed directly, e.g. to clear it after a reset.
            internal set { _changed = value; }
        }
        
        /// <summary>
        /// Evento per il databinding
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Every call overwrites Changed. propagateChange true sets it, false clears it, whatever
        /// earlier calls left.
        /// </summary>
        protected virtual void OnPropertyChanged([CallerMemberName] string propertyName = null, bool propagateChange = true)
        {
            _changed = propagateChange;
            var handler = PropertyChanged;
            if (handler != null) handler(this, new PropertyChangedEventArgs(propertyName));
        }
    }
}
