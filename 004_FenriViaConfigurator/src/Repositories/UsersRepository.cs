/*
 * Calls the REST users resource through RestHelper to list, fetch, insert or update, delete and
 * clone users. Each method builds a new client and a JSON request. If the status code differs from
 * the expected one, the response goes to RestHelper.HandleException, and the method then returns
 * the deserialized data or true. Set chooses between POST and PUT by whether the id is 0, and Copy
 * posts to a separate clone resource.
 */
namespace FenriVia.Configurator.Repositories
{
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.Linq;
    using System.Net;

    using FenriVia.Configurator.Repositories.DTOs;
    using FenriVia.Configurator.Utilities;

    using RestSharp;

    public class UsersRepository : IUsersRepository
    {
        /// <summary>
        /// Base path for the resource. Methods that take an id append it, giving for example
        /// "users/42".
        /// </summary>
        private const string RootResource = "users/";

        public IList<IAuthUserDTO> List()
        {
            var client = RestHelper.CreateClient();
            var request = RestHelper.CreateJsonRequest(RootResource);

            var response = client.Get<List<AuthUserDTO>>(request);

            if (response.StatusCode != HttpStatusCode.OK)
                RestHelper.HandleException(response);

            // If Data is null, an empty array is used, so the result is an empty list rather than
            // null. Users whose name parses as a Guid are filtered out.
            return ((IEnumerable<AuthUserDTO>)response.Data ?? new AuthUserDTO[0]).Where(i => !i.IsWFO).Cast<IAuthUserDTO>().ToList();
        }

        public IAuthUserDTO Get(int id)
        {
            if (id <= 0)
                throw new ArgumentException("id <= 0", "id");

            var client = RestHelper.CreateClient();
            var request = RestHelper.CreateJsonRequest(RootResource + id.ToString());

            var response = client.Get<AuthUserDTO>(request);

            if (response.StatusCode != HttpStatusCode.OK)
                RestHelper.HandleException(response);

            // Returns Data as deserialized. It can be null if HandleException returns.
            return response.Data;
        }

        public int Set(IAuthUserDTO dto)
        {
            if (dto == null)
                throw new ArgumentNullException("dto");

            var client = RestHelper.CreateClient();
            var request = RestHelper.CreateJsonRequest(RootResource);
            // The DTO is serialized with the request's own serializer and sent as one parameter
            // named "user_dto".
            var jsonDto = request.JsonSerializer.Serialize(dto);

            request.AddParameter("user_dto", jsonDto);

            // An id of 0 means a new user: it is sent with POST and 201 Created is expected. Any
            // other id is sent with PUT and 200 OK is expected.
            bool isInsert = dto.id == 0;

            var response = isInsert ? client.Post<AuthUserDTO>(request) : client.Put<AuthUserDTO>(request);

            var expected = isInsert ? HttpStatusCode.Created : HttpStatusCode.OK;
            if (response.StatusCode != expected)
                RestHelper.HandleException(response);

            var savedDto = response.Data;
            System.Diagnostics.Debug.Assert(savedDto != null);
            // Returns the id from the saved record, which for an insert is the id the server
            // assigned.
            return savedDto.id;
        }

        public bool Del(int id)
        {
            if (id <= 0)
                throw new ArgumentException("id < 0", "id");

            var client = RestHelper.CreateClient();
            var request = RestHelper.CreateJsonRequest(RootResource + id.ToString());

            var response = client.Delete(request);

            if (response.StatusCode != HttpStatusCode.OK)
                RestHelper.HandleException(response);

            // Returns true whenever HandleException does not throw.
            return true;
        }

        public bool Copy(IAuthUserDTO sourceDto, IAuthUserDTO targetDto)
        {
            if (sourceDto == null)
                throw new ArgumentNullException("sourceDto");
            if (targetDto == null)
                throw new ArgumentNullException("targetDto");

            // Both ids must be positive, so neither user can be an unsaved DTO with id 0.
            var sourceId = sourceDto.id;
            if (sourceId <= 0)
                throw new InvalidOperationException(string.Format("Expected positive userId for source '{0}'", sourceDto));

            var targetId = targetDto.id;
            if (targetId <= 0)
                throw new InvalidOperationException(string.Format("Expected positive userId for target '{0}'", targetDto));

            var client = RestHelper.CreateClient();

            // Posts to "identity/clone", not under "users/", with source_id and target_id as
            // separate parameters, and expects 200 OK.
            var request = RestHelper.CreateJsonRequest("identity/clone");
            request.AddParameter("source_id", sourceId);
            request.AddParameter("target_id", targetId);

            var response = client.Post<AuthUserDTO>(request);

            if (response.StatusCode != HttpStatusCode.OK)
                RestHelper.HandleException(response);

            return true;
        }
    }
}
