/*
 * User record with name, password hash and salt, and flags; IsWFO tests the name.
 */
namespace FenriVia.Configurator.Repositories.DTOs
{
    using System;
    internal class AuthUserDTO : BaseAuthDTO, IAuthUserDTO
    {
        public string name { get; set; }

        public string password_hash { get; set; }

        public string password_salt { get; set; }

        public bool enable_duo { get; set; }

        public DateTime timestamp { get; set; }

        internal bool IsWFO
        {
            get
            {
                // True only when the name parses as a Guid; a null or empty name gives false.
                Guid temp;
                return Guid.TryParse(name, out temp);
            }
        }

        public override string ToString()
        {
            return string.Format("{0}, Name: {1}", base.ToString(), this.name);
        }
    }
}
