/*
 * Describes one entity property as a candidate for a generated DTO: whether to include it, its
 * name on the entity and its name on the DTO. Each settable property stores its value and then
 * raises PropertyChanged with its own name, so bound views refresh. The mandatory flag is fixed by
 * the constructor and is never announced.
 */
using SolraDex.AlyCE.ServiceModeling.Base;
using System.ComponentModel;
using System.Runtime.CompilerServices;

namespace SolraDex.AlyCE.ServiceModeling
{
    public class DTOPropertyRow : INotifyPropertyChanged, IDTOPropertyToGenerate
    {
        bool _includeInDTO;
        public bool IncludeInDTO
        {
            get
            {
                return _includeInDTO;
            }
            set
            {
                // Raises PropertyChanged on every assignment, even when the new value equals the
                // old one.
                _includeInDTO = value;
                OnPropertyChanged();
            }
        }

        string _entityPropertyName;
        public string EntityPropertyName
        {
            get
            {
                return _entityPropertyName;
            }
            set
            {
                _entityPropertyName = value;
                OnPropertyChanged();
            }
        }

        string _dTOPropertyName;
        public string DTOPropertyName
        {
            get
            {
                return _dTOPropertyName;
            }
            set
            {
                _dTOPropertyName = value;
                OnPropertyChanged();
            }
        }

        /// <summary>
        /// Only the constructor writes this field, and there is no setter, so it cannot change
        /// after creation.
        /// </summary>
        bool _isPropertyMandatory;
        public bool IsPropertyMandatory
        {
            get
            {
                return _isPropertyMandatory;
            }
        }

        /// <summary>
        /// Constant text, returned the same way whether or not IsPropertyMandatory is true.
        /// </summary>
        public string MandatoryDescription
        {
            get
            {
                return "ATTENZIONE: proprietà obbligatoria. Aggiungerla al DTO se lo si vuole gestire in scrittura.";
            }
        }


        public event PropertyChangedEventHandler PropertyChanged;

        public DTOPropertyRow(bool isMandatory)
        {
            _isPropertyMandatory = isMandatory;
        }


        /// <summary>
        /// CallerMemberName fills in the calling setter's name, for example DTOPropertyName. The
        /// handler is copied to a local so that an unsubscribe between the null check and the call
        /// cannot leave it null. With no subscribers, nothing happens.
        /// </summary>
        protected virtual void OnPropertyChanged([CallerMemberName] string propertyName = null)
        {
            PropertyChangedEventHandler handler = PropertyChanged;
            if (handler != null)
            {
                var e = new PropertyChangedEventArgs(propertyName);
                handler(this, e);
            }
        }
    }
}
