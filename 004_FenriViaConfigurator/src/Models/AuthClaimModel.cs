/*
 * Wraps a claim record as an editable model with change notification. The DTO constructor copies
 * the claim's type and default_value into the Type and Value fields, and ToDTO builds a new
 * AuthClaimDTO from Id, Type and Value. Description is looked up by Id in
 * ClaimsRepository.ClaimsDescription each time it is read.
 */
namespace FenriVia.Configurator.Models
{
    using System;

    using FenriVia.Configurator.Models.Base;
    using FenriVia.Configurator.Repositories;
    using FenriVia.Configurator.Repositories.DTOs;

    public class AuthClaimModel : BaseAuthModelWithID
    {
        private string _type;
        private string _value;

        public AuthClaimModel()
        {
        }

        public AuthClaimModel(IAuthClaimDTO dto)
            : base(dto)
        {
            if (dto == null)
                throw new ArgumentNullException("dto");

            _type = dto.type;
            _value = dto.default_value;
        }

        public string Type
        {
            get { return _type; }
            set
            {
                _type = value;
                OnPropertyChanged("Type", true);
            }
        }

        public string Description
        {
            get
            {
                var map = ClaimsRepository.ClaimsDescription;
                // An Id with no entry in the map yields the text "Invalid claim" rather than
                // letting the indexer throw KeyNotFoundException.
                if (!map.ContainsKey(Id))
                    return "Invalid claim";
                return map[Id];
            }
        }

        public string Value
        {
            get { return _value; }
            set
            {
                _value = value;
                OnPropertyChanged("Value", true);
            }
        }

        public IAuthClaimDTO ToDTO()
        {
            // Value goes back out as default_value, matching how the DTO constructor filled it.
            return new AuthClaimDTO { id = Id, type = Type, default_value = Value };
        }

        public override string ToString()
        {
            return string.Format("{0}, Type: {1}, Value: {2}", base.ToString(), Type, Value);
        }
    }
}
