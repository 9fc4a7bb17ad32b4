/*
 * Holds one claim value for one environment. The constructor copies it field by field from a DTO,
 * and ToDTO writes it to a new AuthClaimsEnvsDTO. The setters store the value and raise a change
 * notification without comparing. BackgroundColor gets a display colour from EnvId alone. The
 * claim description is filled from the DTO's claim_type and is written back to claim_type, so both
 * directions must keep that pairing.
 */
using System;
using SolnoVio.Configuration.Repositories.DTOs;

namespace SolnoVio.Configuration.Models
{
    public class AuthClaimsEnvsModel : BaseAuthModelWithID
    {
        private int _envId;
        private string _envDescr;
        private int _claimId;
        private string _claimDescr;
        private string _claimValue;
        /// <summary>
        /// Taken from from_default and sent back unchanged by ToDTO. Within this class, only its
        /// setter changes it.
        /// </summary>
        private bool _fromDefault;

        public AuthClaimsEnvsModel()
        {
        }

        public AuthClaimsEnvsModel(IAuthClaimsEnvsDTO dto)
            : base(dto)
        {
            if (dto == null)
            {
                throw new ArgumentNullException("dto");
            }
            // Mapping: env_desc to EnvDescr, claim_type to ClaimDescr, claim_value to ClaimValue.
            // ToDTO uses the same pairs in reverse.
            _envId = dto.env_id;
            _envDescr = dto.env_desc;
            _claimId = dto.claim_id;
            _claimDescr = dto.claim_type;
            _claimValue = dto.claim_value;
            _fromDefault = dto.from_default;
        }

        public int EnvId
        {
            get { return _envId; }
            set
            {
                _envId = value;
                OnPropertyChanged("EnvId", true);
            }
        }

        public string EnvDescr
        {
            get { return _envDescr; }
            set
            {
                _envDescr = value;
                OnPropertyChanged("EnvDescr", true);
            }
        }

        public int ClaimId
        {
            get { return _claimId; }
            set
            {
                _claimId = value;
                OnPropertyChanged("ClaimId", true);
            }
        }

        public string ClaimDescr
        {
            get { return _claimDescr; }
            set
            {
                _claimDescr = value;
                OnPropertyChanged("ClaimDescr", true);
            }
        }

        public string ClaimValue
        {
            get { return _claimValue; }
            set
            {
                _claimValue = value;
                OnPropertyChanged("ClaimValue", true);
            }
        }

        public bool FromDefault
        {
            get { return _fromDefault; }
            set
            {
                _fromDefault = value;
                OnPropertyChanged("FromDefault", true);
            }
        }

        /// <summary>
        /// An EnvId of 1 or less, including 0 and negative values, gives "Gainsboro"; 2 and above
        /// give "White". It has no setter, and the EnvId setter names only EnvId in its
        /// notification.
        /// </summary>
        public string BackgroundColor
        {
            get { return EnvId <= 1 ? "Gainsboro" : "White"; }
        }

        public IAuthClaimsEnvsDTO ToDTO()
        {
            return new AuthClaimsEnvsDTO
            {
                id = Id,
                env_id = EnvId,
                env_desc = EnvDescr,
                claim_id = ClaimId,
                claim_value = ClaimValue,
                claim_type = ClaimDescr,
                from_default = FromDefault
            };
        }

        public override string ToString()
        {
            return $"{base.ToString()}, EndId: {EnvId}, EnvDescr: {EnvDescr}, ClaimId: {ClaimId}, ClaimDescr: {ClaimDescr}, ClaimValue: {ClaimValue}, FromDefault: {FromDefault}";
        }
    }
}
