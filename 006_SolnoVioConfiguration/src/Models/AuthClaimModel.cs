/*
 * Wraps a claim record for editing. The constructor copies the type and default value from the
 * DTO, the setters raise change notifications, and ToDTO builds a new AuthClaimDTO from Id, Type
 * and Value. The description is not stored; it is looked up by Id each time it is read.
 */
using System;
using System.Collections.Generic;
using SolnoVio.Configuration.Repositories;
using SolnoVio.Configuration.Repositories.DTOs;

namespace SolnoVio.Configuration.Models
{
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
            {
                throw new ArgumentNullException("dto");
            }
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

        /// <summary>
        /// Read from ClaimsRepository on every access, keyed by Id and not by Type. An Id with no
        /// entry in the map gives the text "Invalid claim", and nothing is thrown.
        /// </summary>
        public string Description
        {
            get
            {
                IDictionary<int, string> _descriptionsById = ClaimsRepository.ClaimsDescription;
                return !_descriptionsById.ContainsKey(Id) ? "Invalid claim" : _descriptionsById[Id];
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

        /// <summary>
        /// Value goes out as default_value, the field the constructor read it from, so a round trip
        /// keeps both type and value.
        /// </summary>
        public IAuthClaimDTO ToDTO()
        {
            return new AuthClaimDTO
            {
                id = Id,
                type = Type,
                default_value = Value
            };
        }

        public override string ToString()
        {
            return string.Format("{0}, Type: {1}, Value: {2}", base.ToString(), Type, Value);
        }
    }
}
