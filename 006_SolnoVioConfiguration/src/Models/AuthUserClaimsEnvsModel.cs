/*
 * Groups one user's per-environment claims with a timestamp. The DTO constructor turns each claim
 * DTO into an AuthClaimsEnvsModel, and ToDTO turns them back in the same order. A null claim list
 * becomes an empty list on both paths.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolnoVio.Configuration.Repositories.DTOs;

namespace SolnoVio.Configuration.Models
{
    public class AuthUserClaimsEnvsModel : BaseModel
    {
        private int _userId;
        private DateTime _timeStamp;
        private IList<AuthClaimsEnvsModel> _claims;

        public AuthUserClaimsEnvsModel()
        {
        }

        public AuthUserClaimsEnvsModel(IAuthUserClaimsEnvsDTO dto)
        {
            if (dto == null)
            {
                throw new ArgumentNullException("dto");
            }
            _userId = dto.user_id;
            _timeStamp = dto.timestamp;
            // A null claims list in the DTO becomes an empty list, so Claims is non-null after
            // this constructor. The parameterless constructor leaves it null.
            _claims = dto.claims != null
                ? dto.claims.Select(x => new AuthClaimsEnvsModel(x)).ToList()
                : new List<AuthClaimsEnvsModel>();
        }

        public int UserId
        {
            get { return _userId; }
            set
            {
                _userId = value;
                OnPropertyChanged("UserId", true);
            }
        }

        public DateTime TimeStamp
        {
            get { return _timeStamp; }
            set
            {
                _timeStamp = value;
                OnPropertyChanged("TimeStamp", true);
            }
        }

        public IList<AuthClaimsEnvsModel> Claims
        {
            get { return _claims; }
            // Replaces the list as a whole. Items added to or removed from the current list raise
            // no notification here.
            set
            {
                _claims = value;
                OnPropertyChanged("Claims", true);
            }
        }

        public IAuthUserClaimsEnvsDTO ToDTO()
        {
            var claims = Claims ?? new List<AuthClaimsEnvsModel>();
            // The Cast succeeds because AuthClaimsEnvsModel.ToDTO creates an AuthClaimsEnvsDTO.
            // Any other IAuthClaimsEnvsDTO type there would make ToList throw
            // InvalidCastException.
            return new AuthUserClaimsEnvsDTO
            {
                user_id = UserId,
                timestamp = TimeStamp,
                claims = claims.Select(x => x.ToDTO()).Cast<AuthClaimsEnvsDTO>().ToList()
            };
        }

        public override string ToString()
        {
            return string.Format("{0}, UserId: {1}, TimeStamp: {2}, Claims: {3}", base.ToString(), UserId, TimeStamp, Claims);
        }
    }
}
