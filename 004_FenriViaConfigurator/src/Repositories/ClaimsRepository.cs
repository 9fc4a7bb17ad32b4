namespace FenriVia.Configurator.Repositories
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Net;

    using FenriVia.Configurator.Repositories.DTOs;
    using FenriVia.Configurator.Utilities;

    using RestSharp;

    /// <summary>
    /// Wraps the service's "claims/" resource, as UsersRepository does for users. WFO claims are
    /// left out of the list.
    /// </summary>
    public class ClaimsRepository : IClaimsRepository
    {
        private const string RootResource = "claims/";

        /// <summary>
        /// Descriptions of the claims that the web API's authentication data define (by id).
        /// </summary>
        public static readonly IDictionary<int, string> ClaimsDescription = new Dictionary<int, string>
        {
            { 1, "Ambito di autenticazione" },
            { 2, "Stringa di connessione" },
            { 3, "Utente applicativo" },
            { 4, "Azienda predefinita" },
            { 5, "Ruolo" },
            { 10, "Ambiente abilitato" }
        };

        public IList<IAuthClaimDTO> List()
        {
            var client = RestHelper.CreateClient();
            var request = RestHelper.CreateJsonRequest(RootResource);

            var response = client.Get<List<AuthClaimDTO>>(request);

            if (response.StatusCode != HttpStatusCode.OK)
                RestHelper.HandleException(response);

            return ((IEnumerable<AuthClaimDTO>)response.Data ?? new AuthClaimDTO[0]).Where(i => !i.IsWFO).Cast<IAuthClaimDTO>().ToList();
        }

        public IAuthClaimDTO Get(int id)
        {
            if (id <= 0)
                throw new ArgumentException("id <= 0", "id");

            var client = RestHelper.CreateClient();
            var request = RestHelper.CreateJsonRequest(RootResource + id.ToString());

            var response = client.Get<AuthClaimDTO>(request);

            if (response.StatusCode != HttpStatusCode.OK)
                RestHelper.HandleException(response);

            return response.Data;
        }

        /// <summary>
        /// id 0 inserts (POST, 201 Created), any other id updates (PUT, 200 OK); returns the saved
        /// claim's id.
        /// </summary>
        public int Set(IAuthClaimDTO dto)
        {
            if (dto == null)
                throw new ArgumentNullException("dto");

            var client = RestHelper.CreateClient();
            var request = RestHelper.CreateJsonRequest(RootResource);
            request.AddParameter("claim_dto", request.JsonSerializer.Serialize(dto));

            bool isInsert = dto.id == 0;

            var response = isInsert ? client.Post<AuthClaimDTO>(request) : client.Put<AuthClaimDTO>(request);

            var expected = isInsert ? HttpStatusCode.Created : HttpStatusCode.OK;
            if (response.StatusCode != expected)
                RestHelper.HandleException(response);

            return response.Data.id;
        }
    }
}
