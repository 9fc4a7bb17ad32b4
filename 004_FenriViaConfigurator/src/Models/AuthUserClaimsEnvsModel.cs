using System;
using System.Collections.Generic;
using System.Linq;
using FenriVia.Configurator.Repositories.DTOs;

namespace FenriVia.Configurator.Models
{
    /// <summary>
    /// Modelli per la gestione delle claims per utenti
    /// </summary>
    public class AuthUserClaimsEnvsModel : BaseModel
    {
        /// <summary>
        /// Id Utente logico
        /// </summary>
        private int _userId;
        /// <summary>
        /// Ultima modifica delle claims per Utente/Ambiente
        /// </summary>
        private DateTime _timeStamp;
        /// <summary>
        /// claims degli utenti
        /// </summary>
        private IList<AuthClaimsEnvsModel> _claims;

        public AuthUserClaimsEnvsModel()
        {
        }

        public AuthUserClaimsEnvsModel(IAuthUserClaimsEnvsDTO dto)
        {
            if (dto == null) throw new ArgumentNullException("dto");
            _userId = dto.user_id;
            _timeStamp = dto.timestamp;
            // A null claims list becomes an empty list, so after this constructor Claims is never
            // null; only the parameterless constructor leaves it null.
            _claims = dto.claims != null ? dto.claims.Select(x => new AuthClaimsEnvsModel(x)).ToList() : new List<AuthClaimsEnvsModel>();
        }

        /// <summary>
        /// Id Utente logico
        /// </summary>
        public int UserId
        {
            get { return _userId; }
            set
            {
                _userId = value;
                OnPropertyChanged();
            }
        }

        /// <summary>
        /// Ultima modifica delle claims per Utente/Ambiente
        /// </summary>
        public DateTime TimeStamp
        {
            get { return _timeStamp; }
            set
            {
                _timeStamp = value;
                OnPropertyChanged();
            }
        }

        /// <summary>
        /// Claims degli utenti
        /// </summary>
        public IList<AuthClaimsEnvsModel> Claims
        {
            get { return _claims; }
            set
            {
                _claims = value;
                OnPropertyChanged();
            }
        }

        /// <summary>
        /// Generazione di AuthClaimsDTO dal modello
        /// </summary>
        /// <returns></returns>
        public IAuthUserClaimsEnvsDTO ToDTO()
        {
            // Claims is null after the parameterless constructor or after assigning null to it;
            // the empty fallback then produces a DTO with an empty claims list instead of
            // throwing.
            IList<AuthClaimsEnvsModel> claims = Claims ?? new List<AuthClaimsEnvsModel>();
            return new AuthUserClaimsEnvsDTO
            {
                user_id = UserId,
                timestamp = TimeStamp,
                claims = claims.Select(x => x.ToDTO()).Cast<AuthClaimsEnvsDTO>().ToList()
            };
        }

        public override string ToString()
        {
            // Claims is formatted as the list object itself, so its items are not listed in the
            // text.
            return string.Format("{0}, UserId: {1}, TimeStamp: {2}, Claims: {3}", base.ToString(), UserId, TimeStamp, Claims);
        }
    }
}
