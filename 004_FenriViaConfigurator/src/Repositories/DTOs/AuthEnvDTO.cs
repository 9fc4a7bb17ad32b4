/*
 * Environment record with its connection details. Equality and hashing on id come from
 * BaseAuthDTO.
 */
namespace FenriVia.Configurator.Repositories.DTOs
{
    internal class AuthEnvDTO : BaseAuthDTO, IAuthEnvDTO
    {
        public string description { get; set; }

        public string scope { get; set; }

        public bool isproduction { get; set; }

        public string server { get; set; }

        public string database { get; set; }

        public string username { get; set; }

        public string password { get; set; }

        public string connectionstring { get; set; }

        /// <summary>
        /// Username, password and connectionstring are left out of the text.
        /// </summary>
        public override string ToString()
        {
            return string.Format(
                "{0}, Description: {1}, Scope: {2}, IsProduction {3}, Server {4}, Database {5}",
                base.ToString(),
                this.description,
                this.scope,
                this.isproduction,
                this.server,
                this.database);
        }
    }
}
