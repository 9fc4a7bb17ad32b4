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
    /// Reads the service's "environments/" resource. The service lists the production
    /// environments unless asked for all of them (q=all).
    /// </summary>
    public class EnvsRepository : IEnvsRepository
    {
        private const string RootResource = "environments/";

        public IList<IAuthEnvDTO> List(bool isProduction = false)
        {
            var client = RestHelper.CreateClient();
            var request = RestHelper.CreateJsonRequest(RootResource);
            if (!isProduction)
                request.AddQueryParameter("q", "all");

            var response = client.Get<List<AuthEnvDTO>>(request);

            if (response.StatusCode != HttpStatusCode.OK)
                RestHelper.HandleException(response);

            return ((IEnumerable<AuthEnvDTO>)response.Data ?? new AuthEnvDTO[0]).Cast<IAuthEnvDTO>().ToList();
        }

        public IAuthEnvDTO Get(int id)
        {
            if (id <= 0)
                throw new ArgumentException("id <= 0", "id");

            var client = RestHelper.CreateClient();
            var request = RestHelper.CreateJsonRequest(RootResource + id.ToString());

            var response = client.Get<AuthEnvDTO>(request);

            if (response.StatusCode != HttpStatusCode.OK)
                RestHelper.HandleException(response);

            return response.Data;
        }
    }
}
