using System;
using FenriVia.Configurator.Repositories.DTOs;

namespace FenriVia.Configurator.Models
{
    /// <summary>
    /// Modello base di autenticazione con relativo ID di riferimento
    /// </summary>
    public abstract class BaseAuthModelWithID : BaseModel
    {
        protected int _id;

        protected BaseAuthModelWithID()
        {
            _id = 0;
        }

        protected BaseAuthModelWithID(IAuthDTO dto)
        {
            if (dto == null) throw new ArgumentNullException("dto");
            _id = dto.id;
        }

        /// <summary>
        /// Id di riferimento del modello
        /// </summary>
        public int Id
        {
            get { return _id; }
            set
            {
                // Assigning the same Id raises no notification and leaves Changed untouched.
                if (Equals(_id, value)) return;
                _id = value;
                OnPropertyChanged();
            }
        }
        
        /// <summary>
        /// Se True è il modello relativo ad un nuovo record da aggiungere
        /// </summary>
        public bool NewItem { get { return _id == 0; } }

        /// <summary>
        /// Models are equal when the runtime type and Id match, so two new items (Id 0) of the same
        /// type compare equal.
        /// </summary>
        protected bool Equals(BaseAuthModelWithID other)
        {
            return Id == other.Id;
        }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj)) return false;
            if (ReferenceEquals(this, obj)) return true;
            if (obj.GetType() != GetType()) return false;
            return Equals((BaseAuthModelWithID)obj);
        }
        
        /// <summary>
        /// The hash is the Id. Changing Id while the model sits in a hash set or dictionary key
        /// makes it unfindable there.
        /// </summary>
        public override int GetHashCode()
        {
            return Id;
        }

        public override string ToString()
        {
            return string.Format("Id: {0}", Id);
        }
    }
}
