using System;
using System.Collections.Generic;
using System.Linq;
using FenriVia.Configurator.Properties;
using FenriVia.Configurator.Repositories.DTOs;

namespace FenriVia.Configurator.Models
{
    /// <summary>
    /// Modello di autenticazione per gli utenti di applicazione
    /// </summary>
    public class AuthUserModel : BaseAuthModelWithID
    {
        private string _nameOriginal;

        private string _name;

        private string _passwordOriginal;

        private string _password;

        private string _applicationUserForAllEnvsOriginalValue;

        private string _applicationUserForAllEnvs;

        private string _infrastructureRoleOriginalValue;

        private string _infrastructureRole;

        public AuthUserModel()
        {
            // Roles[0] is "user". The setter passes propagateChange false, so a fresh model starts
            // with Changed false.
            InfrastructureRole = Roles[0];
        }

        public AuthUserModel(IAuthUserDTO dto)
            : base(dto)
        {
            if (dto == null) throw new ArgumentNullException("dto");
            // NameOriginal and PasswordOriginal also seed the current values without notification,
            // so a loaded user starts unchanged.
            NameOriginal = dto.name;
            PasswordOriginal = dto.password_hash;
        }
        
        /// <summary>
        /// A new list is built on every read, so changes made to the returned list are lost.
        /// </summary>
        public IList<string> Roles { get { return new List<string>{"user", "admin"}; } }

        private string NameOriginal
        {
            get { return _nameOriginal; }
            set
            {
                _nameOriginal = value;
                _name = _nameOriginal;
            }
        }

        public string Name
        {
            get { return _name; }
            set
            {
                _name = value;
                OnPropertyChanged();
                OnPropertyChanged("IsUsernameNotSpecified");
            }
        }


        private string PasswordOriginal
        {
            get { return _passwordOriginal; }
            set
            {
                _passwordOriginal = value;
                _password = _passwordOriginal;
            }
        }

        public string Password
        {
            get { return _password; }
            set
            {
                _password = value;
                OnPropertyChanged();
                OnPropertyChanged("CryptedPassword");
                OnPropertyChanged("IsPasswordNotSpecified");
            }
        }

        public string CryptedPassword
        {
            // One asterisk per character, e.g. a 6-character password shows "******". Null or
            // empty gives null.
            get { return string.IsNullOrEmpty(Password) ? null : string.Join("",Enumerable.Repeat("*", Password.Length).ToArray());}
        }
        
        /// <summary>
        /// Only new items (Id 0) report a missing username; an existing user with an empty name
        /// returns false.
        /// </summary>
        public bool IsUsernameNotSpecified { get { return string.IsNullOrEmpty(Name) && NewItem; } }

        public bool IsPasswordNotSpecified { get { return string.IsNullOrEmpty(Password); } }

        /// <summary>
        /// La claim UserForAllEnv non specificata per ambiente ha sempre il valore che proviene dall'anagrafica
        /// per questo l'OriginalValue viene impostato nel modello di UserClaim
        /// </summary>
        private string ApplicationUserForAllEnvsOriginalValue
        {
            get { return _applicationUserForAllEnvsOriginalValue; }
            set
            {
                _applicationUserForAllEnvsOriginalValue = value;
                // This goes through the public setter, so the current value follows the original
                // without marking Changed.
                ApplicationUserForAllEnvs = value;
            }
        }

        public string ApplicationUserForAllEnvs
        {
            get { return _applicationUserForAllEnvs; }
            set
            {
                if (Equals(_applicationUserForAllEnvs, value)) return;
                _applicationUserForAllEnvs = value;
                // OnPropertyChanged assigns Changed rather than OR-ing it. This call therefore
                // also clears a Changed flag left by an earlier edit of Name or Password.
                OnPropertyChanged(propagateChange: false); 
                //Changed=false perchè questo valore non è determinato dall'utente e quindi non deve incidere
                //sul Changed dello User impostando per esempio AnyChanged
            }
        }

        /// <summary>
        /// La claim RuoloInfrastrutturistico non specificata per ambiente ha sempre il valore che proviene dall'anagrafica
        /// per questo l'OriginalValue viene impostato nel modello di UserClaim
        /// </summary>
        private string InfrastructureRoleOriginalValue
        {
            get { return _infrastructureRoleOriginalValue; }
            set
            {
                _infrastructureRoleOriginalValue = value;
                InfrastructureRole = value;
            }
        }

        public string InfrastructureRole
        {
            get { return _infrastructureRole; }
            set
            {
                if (Equals(_infrastructureRole, value)) return;
                _infrastructureRole = value;
                OnPropertyChanged(propagateChange: false);
                //Changed=false perchè questo valore non è determinato dall'utente e quindi non deve incidere
                //sul Changed dello User impostando per esempio AnyChanged
            }
        }

        /// <summary>
        /// Name and Password setters set Changed to true, so clearing Changed has to stay the last
        /// step.
        /// </summary>
        public void ResetApplicationUserToOriginalValue()
        {
            Name = NameOriginal;
            Password = PasswordOriginal;
            ApplicationUserForAllEnvs = ApplicationUserForAllEnvsOriginalValue;
            InfrastructureRole = InfrastructureRoleOriginalValue;
            Changed = false;
        }

        public bool IsNotLoggedUser
        {
            get
            {
                // Convert.ToString turns a missing setting into an empty string. The comparison
                // ignores case: "Admin" matches "admin". A new user has a null NameOriginal, so
                // this is true for it.
                var loggedUsername = Convert.ToString(Settings.Default[Utilities.RestHelper.WebApiUsernameKey]);
                return !string.Equals(loggedUsername, NameOriginal, StringComparison.InvariantCultureIgnoreCase);
            }
        }

        public IAuthUserDTO ToDTO()
        {
            // Password is sent as password_hash as it stands. For a loaded user that is the hash
            // it was read with. Salt and enable_duo are fixed here.
            return new AuthUserDTO
            {
                id = Id, 
                name = Name, 
                password_hash = Password, 
                password_salt = "13",
                enable_duo = false
            };
        }

        /// <summary>
        /// Selezione del tipo di utenza infrastrutturistica
        /// </summary>
        /// <param name="userClaims"></param>
        /// <param name="claims"></param>
        /// <param name="environments"> </param>
        internal void SetInfrastructureRole(IList<AuthClaimsEnvsDTO> userClaims, IList<IAuthClaimDTO> claims, IList<IAuthEnvDTO> environments)
        {
            if (userClaims == null) throw new ArgumentNullException("userClaims");
            if(claims == null) throw new ArgumentNullException("claims");
            if (environments == null) throw new ArgumentNullException("environments");

            //Il ruolo infrastrutturistico ha solo un environment per l'amministrazione ->PerEnv = 1 (Enabled)
            var infEnv = environments.SingleOrDefault(x => !x.isproduction);
            if(infEnv == null) throw new InvalidOperationException("Expected NOT NULL Infrastructure Env!");

            //Ricavo l'informazione dalla claim associata
            //La  claim è definita per ambiente è quella con PerEvn=1 (Claim_Role_Infr)
            //NB: infatti le claim con PerEnv=0 hanno valori sono di amministrazione e le
            //    associazioni le fa il servizio impostando -2 per la risorsa di admin (rest/dotnet)
            //    e -1 per le risorse di admin ma open (swagger.json)
            var infrEnvEnabledClaim = userClaims.SingleOrDefault(x => x.claim_id == 10 && x.env_id == infEnv.id);
            if (infrEnvEnabledClaim == null)
                infrEnvEnabledClaim = userClaims.SingleOrDefault(x => x.claim_id == 10 && x.env_id == 0);
            var infrRoleClaim = userClaims.SingleOrDefault(x => x.claim_id == 9 && x.env_id == infEnv.id);
            if (infrRoleClaim == null)
                infrRoleClaim = userClaims.SingleOrDefault(x => x.claim_id == 9 && x.env_id == 0);

            //Se per utente specifico la claim è la claim dell'amministrazione (PerEnv = 1) allora si deduce il valore 
            //dal valore di ritorno del servizier Web API
            if (infrEnvEnabledClaim == null || infrRoleClaim == null)
            {
                var msg = string.Format("User '{0} is not enabled to infrastructure env, so is not has a role. This should never happen!", Name);
                WebApi.Shared.HostLog.Error(msg);
            }
            else
            {
                //Se deriva dal default va dunque preso dal caimsRepository
                var infrRoleValue = infrRoleClaim.claim_value;
                // A value marked from_default is replaced by default_value from the claims list; a
                // missing claim definition throws.
                if (infrRoleClaim.from_default)
                {
                    var claim = claims.SingleOrDefault(x => x.id == infrRoleClaim.claim_id);
                    if (claim == null)
                    {
                        var msg = string.Format("Expected not null claim with id '{0}' in claims repository", infrRoleClaim.claim_id);
                        throw new InvalidOperationException(msg);                            
                    }
                    infrRoleValue = claim.default_value;
                }
                // This also sets InfrastructureRole, so ResetApplicationUserToOriginalValue
                // returns to this value.
                InfrastructureRoleOriginalValue = infrRoleValue;
            }
        }

        internal void SetApplicationUserForAllEnvs(IList<AuthClaimsEnvsDTO> userClaims, IList<IAuthClaimDTO> claims)
        {
            if (userClaims == null) throw new ArgumentNullException("userClaims");
            if (claims == null) throw new ArgumentNullException("claims");

            // Only the env_id 0 row is read. FirstOrDefault takes the first of any duplicates
            // instead of throwing. With no row, both values stay unchanged.
            var applicationUserClaim = userClaims.FirstOrDefault(x => x.env_id == 0 && x.claim_id == 3); //GLOBALE
            if (applicationUserClaim == null) return; //NESSUN VALORE

            var applicationUserForAllEnvsValue = applicationUserClaim.claim_value; //DI DEFAULT
            if (applicationUserClaim.from_default)
            {
                var claim = claims.SingleOrDefault(x => x.id == applicationUserClaim.claim_id);
                if (claim == null)
                {
                    var msg = string.Format("Expected not null claim with id '{0}' in claims repository", applicationUserClaim.claim_id);
                    throw new InvalidOperationException(msg);
                }
                applicationUserForAllEnvsValue = claim.default_value;
            }
            ApplicationUserForAllEnvsOriginalValue = applicationUserForAllEnvsValue;
        }

        internal bool IsLoggedUser()
        {
            // A new item never counts as the logged user, even when its typed name matches.
            if (NewItem) return false;
            var loggedUsername = Convert.ToString(Settings.Default[Utilities.RestHelper.WebApiUsernameKey]);
            return string.Equals(NameOriginal, loggedUsername, StringComparison.InvariantCultureIgnoreCase);
        }

        public override string ToString()
        {
            return string.Format("{0}, Name: {1}", base.ToString(), Name);
        }
    }
}
