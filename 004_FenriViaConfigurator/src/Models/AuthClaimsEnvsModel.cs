using System;
using FenriVia.Configurator.Repositories.DTOs;

namespace FenriVia.Configurator.Models
{
    /// <summary>
    /// One claim value for one user in one environment; FromDefault marks a value that comes from
    /// the claim's default.
    /// </summary>
    public class AuthClaimsEnvsModel : BaseAuthModelWithID
    {
        /// <summary>
        /// Id anagrafico ambiente
        /// </summary>
        private int _envId;
        /// <summary>
        /// Descrizione ambiente
        /// </summary>
        private string _envDescr;
        /// <summary>
        /// Id della Claim
        /// </summary>
        private int _claimId;
        /// <summary>
        /// Descrizione della claim
        /// </summary>
        private string _claimDescr;
        /// <summary>
        /// Valore della claim associata all'utente/ambiente
        /// </summary>
        private string _claimValue;
        /// <summary>
        /// Se TRUE il valore arriva dal default della claim
        /// </summary>
        private bool _fromDefault;

        public AuthClaimsEnvsModel()
        {
        }

        /// <summary>
        /// The base constructor runs first and already rejects a null dto, so the check below never
        /// fires.
        /// </summary>
        public AuthClaimsEnvsModel(IAuthClaimsEnvsDTO dto)
            : base(dto)
        {
            if (dto == null) throw new ArgumentNullException("dto");

            _envId = dto.env_id;
            _envDescr = dto.env_desc;
            _claimId = dto.claim_id;
            // The claim description travels in the DTO's claim_type field, both here and in ToDTO.
            _claimDescr = dto.claim_type;
            _claimValue = dto.claim_value;
            _fromDefault = dto.from_default;
        }

        /// <summary>
        /// Id anagrafico ambiente
        /// </summary>
        public int EnvId
        {
            get { return _envId; }
            set
            {
                // Setters in this class do not compare the old and new value, so assigning the
                // same value still raises PropertyChanged and sets Changed.
                _envId = value;
                OnPropertyChanged();
            }
        }

        /// <summary>
        /// Descrizione ambiente
        /// </summary>
        public string EnvDescr
        {
            get { return _envDescr; }
            set
            {
                _envDescr = value;
                OnPropertyChanged();
            }
        }

        /// <summary>
        /// Id della Claim
        /// </summary>
        public int ClaimId
        {
            get { return _claimId; }
            set
            {
                _claimId = value;
                OnPropertyChanged();
            }
        }

        /// <summary>
        /// Descrizione della claim
        /// </summary>
        public string ClaimDescr
        {
            get { return _claimDescr; }
            set
            {
                _claimDescr = value;
                OnPropertyChanged();
            }
        }

        /// <summary>
        /// Valore della claim associata all'utente/ambiente
        /// </summary>
        public string ClaimValue
        {
            get { return _claimValue; }
            set
            {
                _claimValue = value;
                OnPropertyChanged();
            }
        }

        /// <summary>
        /// Se TRUE il valore arriva dal default della claim
        /// </summary>
        public bool FromDefault
        {
            get { return _fromDefault; }
            set
            {
                _fromDefault = value;
                OnPropertyChanged();
            }
        }

        /// <summary>
        /// Colore di Background
        /// </summary>
        public string BackgroundColor { get { return EnvId > 1 ? "White" : "Gainsboro"; } }

        /// <summary>
        /// Generazione di AuthClaimsEnvsDTO dal modello
        /// </summary>
        /// <returns></returns>
        public IAuthClaimsEnvsDTO ToDTO()
        {
            // Id is carried over from the base model, so an existing row keeps its id and a row
            // with Id 0 counts as new.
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
            return string.Format("{0}, EndId: {1}, EnvDescr: {2}, ClaimId: {3}, ClaimDescr: {4}, ClaimValue: {5}, FromDefault: {6}", base.ToString(),
                                 EnvId,
                                 EnvDescr,
                                 ClaimId,
                                 ClaimDescr,
                                 ClaimValue,
                                 FromDefault);
        }
    }
}
