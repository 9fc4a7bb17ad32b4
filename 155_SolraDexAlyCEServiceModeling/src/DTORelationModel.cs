/*
 * Describes one navigation relation of an entity as a candidate for a generated DTO. It records
 * whether to include the relation, the navigation property's name on the entity and on the DTO,
 * the related entity's name and whether that entity is external. Each settable property stores its
 * value and then raises PropertyChanged with its own name, so bindings refresh. The mandatory flag
 * is given once to the constructor and stays read-only, matching the pattern of DTOPropertyRow.
 */
using System.ComponentModel;
using SolraDex.AlyCE.ServiceModeling.Base;
using System.Runtime.CompilerServices;

namespace SolraDex.AlyCE.ServiceModeling
{
    public class DTORelationModel : INotifyPropertyChanged, IDTORelationToGenerate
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
                // Assigns before notifying, so handlers that read IncludeInDTO see the new value.
                // The event fires even when the value is unchanged.
                _includeInDTO = value;
                OnPropertyChanged();
            }
        }

        string _entityPrincipalNavigationPropertyName;
        public string EntityPrincipalNavigationPropertyName
        {
            get
            {
                return _entityPrincipalNavigationPropertyName;
            }
            set
            {
                _entityPrincipalNavigationPropertyName = value;
                OnPropertyChanged();
            }
        }

        string _dtoPrincipalNavigationPropertyName;
        public string DTOPrincipalNavigationPropertyName
        {
            get
            {
                return _dtoPrincipalNavigationPropertyName;
            }
            set
            {
                _dtoPrincipalNavigationPropertyName = value;
                OnPropertyChanged();
            }
        }

        bool _isExternal;
        public bool IsExternal
        {
            get
            {
                return _isExternal;
            }
            set
            {
                _isExternal = value;
                OnPropertyChanged();
            }
        }

        string _relatedEntityName;
        public string RelatedEntityName
        {
            get
            {
                return _relatedEntityName;
            }
            set
            {
                _relatedEntityName = value;
                OnPropertyChanged();
            }
        }

        /// <summary>
        /// Written only in the constructor, so it never changes after creation and never triggers
        /// PropertyChanged.
        /// </summary>
        bool _isRelationMandatory;
        public bool IsRelationMandatory
        {
            get
            {
                return _isRelationMandatory;
            }
        }

        /// <summary>
        /// Fixed text that does not depend on IsRelationMandatory. Callers decide when to show it.
        /// </summary>
        public string MandatoryDescription
        {
            get
            {
                return "ATTENZIONE: la relazione è obbligatoria. Aggiungerla al DTO se lo si vuole gestire in scrittura.";
            }
        }

        

        public event PropertyChangedEventHandler PropertyChanged;

        public DTORelationModel(bool isMandatory)
        {
            _isRelationMandatory = isMandatory;
        }

        /// <summary>
        /// The handler is copied to a local before the null check, so a concurrent unsubscribe
        /// cannot make the call fail. CallerMemberName supplies the setter's name, for example
        /// IsExternal.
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
