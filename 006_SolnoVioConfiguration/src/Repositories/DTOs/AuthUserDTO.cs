/*
 * Carries a user record's name, password hash and salt, enable_duo flag and timestamp. ToString
 * adds only the name to the base text.
 */
using System;

namespace SolnoVio.Configuration.Repositories.DTOs
{
    internal class AuthUserDTO : BaseAuthDTO, IAuthUserDTO
    {
        public string name { get; set; }
        
        public string password_hash { get; set; }
        public string password_salt { get; set; }
        
        public bool enable_duo { get; set; }
        
        public DateTime timestamp { get; set; }

        /// <summary>
        /// True exactly when name parses as a GUID. A null name or any other text gives false.
        /// </summary>
        internal bool IsWFO
        {
            get
            {
                Guid g;
                return Guid.TryParse(name, out g);
            }
        }

        public override string ToString()
        {
            return $"{base.ToString()}, Name: {name}";
        }
    }
}
