namespace FenriVia.Configurator.Repositories
{
    using System;
    using System.Net;

    using FenriVia.Configurator.Repositories.DTOs;
    using FenriVia.Configurator.Utilities;

    using RestSharp;

    /// <summary>
    /// A user's claims per environment through the service's "identity/" resource. Saving sends
    /// the whole set with the timestamp it was read with; the service refuses it when the user's
    /// data changed in between.
    /// </summary>
    public class UserClaimsRepository : IUserClaimsRepository
    {
        private const string RootResource = "identity/";

        public IAuthUserClaimsEnvsDTO Get(int userId)
        {
            if (userId <= 0)
                throw new ArgumentException("userId <= 0", "userId");

            var client = RestHelper.CreateClient();
            var request = RestHelper.CreateJsonRequest(RootResource + userId.ToString());

            var response = client.Get<AuthUserClaimsEnvsDTO>(request);

            if (response.StatusCode != HttpStatusCode.OK)
                RestHelper.HandleException(response);

            return response.Data;
        }

        public bool Set(IAuthUserClaimsEnvsDTO dto)
        {
            if (dto == null)
                throw new ArgumentNullException("dto");
            if (dto.user_id <= 0)
                throw new InvalidOperationException(string.Format("Expected positive userId, found '{0}'", dto.user_id));

            var client = RestHelper.CreateClient();
            var request = RestHelper.CreateJsonRequest(RootResource + dto.user_id.ToString());
            request.AddParameter("identity_dto", request.JsonSerializer.Serialize(dto));

            var response = client.Put(request);

            if (response.StatusCode != HttpStatusCode.OK)
                RestHelper.HandleException(response);

            return true;
        }
    }
}
