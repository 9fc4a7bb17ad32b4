/*
 * Exposes a remote web API's company operations to COM callers as blocking calls. Each public
 * method runs a private async counterpart to completion with GetAwaiter().GetResult(). Each
 * counterpart opens its own ConnectedByGlobalCredentialsContext from the caller's auth token, so
 * no client is shared between calls. Create, update and find put their outcome in response objects
 * with a Status code, while the get and delete methods return the value directly and let
 * exceptions reach the caller. The two list methods page through results twenty at a time and
 * gather every page into one ListCompaniesLookup.
 */
using System;
using System.Runtime.InteropServices;
using System.Threading.Tasks;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using SolraDex.EasyCRM.EasyLink.Contracts;
using static SolraDex.EasyCRM.EasyLink.Implementors.WebApi;
using SolraDex.EasyCRM.EasyLink.Utils;
using System.Collections.Generic;
using System.Linq;

namespace DorviTia
{
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("e6fb18cb-6931-4151-9de4-a42ffd4fca8c")]
    public class Companies : ICompanies
    {
        #region Metodi aggiunti dall'utente
        #region Metodi nella Factory Base
        /// <summary>
        /// Returns Status 0 with the new id in Data when the API answers with a positive id, and
        /// Status 2 when the id is zero or negative. Status 1 carries the exception text when
        /// serializing or the call throws; in the other two cases Message stays unset.
        /// </summary>
        public ICompanyResponse CreateCompany(string authToken, IWebApiCompanyWrap company)
        {
            ICompanyResponse response = new CompanyResponse();

            try
            {
                // Json.NET serializes the runtime object behind the interface, so the JSON carries
                // the public properties of whatever class the caller passed.
                string jsonCompany = JsonConvert.SerializeObject(company);

                Logger.Log.Info("CreateCompany: json: {0}", jsonCompany);

                // GetResult rethrows the task's own exception rather than an AggregateException,
                // so ex.Message below is the API's error text itself.
                long id = WebApiCreateCompany(authToken, jsonCompany.ToJObject()).GetAwaiter().GetResult();
                if (id > 0)
                {
                    response.Status = 0;
                    // Data only receives positive ids; on Status 1 or 2 it keeps its default of 0.
                    response.Data = id;
                }
                else
                {
                    response.Status = 2;
                }
            }
            catch (Exception ex)
            {
                response.Status = 1;
                response.Message = ex.Message;
            }

            return response;
        }

        private async Task<long> WebApiCreateCompany(string authToken, JObject company)
        {
            long newId = 0;

            // The context builds its client in its constructor from the token plus the Globals
            // address, application name and version.
            using (var context = new ConnectedByGlobalCredentialsContext(authToken))
            {
                newId = await context.Client.Companies.Create(company);
                Logger.Log.Info("CreateCompany: newId: " + newId);

            }
            return newId;
        }

        /// <summary>
        /// Status is 0 whenever the lookup returns without throwing, even when no id matches and
        /// Data is an empty list.
        /// </summary>
        public IFindCompanyResponse FindCompanyIdsByExternalReference(string authToken, string externalReference)
        {
            IFindCompanyResponse response = new FindCompanyResponse();

            try
            {
                // The ids are copied one by one so each can be logged; Data ends up as a
                // List<long> seen through the non-generic IEnumerable.
                List<long> ids = new List<long>();
                var foundCompaniesByVat = WebApiFindCompanyIdsByExternalReference(authToken, externalReference).GetAwaiter().GetResult();
                foreach (var item in foundCompaniesByVat)
                {
                    ids.Add(item);
                    Logger.Log.Info("FindCompanyIdsByExternalReference: id: " + item);
                }
                response.Status = 0;
                response.Data = ids;
            }
            catch (Exception ex)
            {
                response.Status = 1;
                response.Message = ex.Message;
            }

            return response;
        }
        private async Task<long[]> WebApiFindCompanyIdsByExternalReference(string authToken, string externalReference)
        {
            long[] retVal;
            using (var context = new ConnectedByGlobalCredentialsContext(authToken))
            {
                retVal = await context.Client.Companies.FindIdsByExternalReference(externalReference, true);
            }
            return retVal;
        }

        /// <summary>
        /// Unlike the Status-wrapped methods, this has no try/catch, so any exception from the API
        /// call reaches the COM caller directly.
        /// </summary>
        public IWebApiCompanyWrap GetCompanyByExternalReference(string authToken, string externalReference)
        {
            var foundCompanyByExternalReferenceJArray = WebApiGetCompanyByExternalReference(authToken, externalReference).GetAwaiter().GetResult();

            // Json.NET can't create an interface, so the JSON becomes the wrapper class.
            return foundCompanyByExternalReferenceJArray.ToObject<WebApiCompanyWrap>();
        }
        private async Task<JObject> WebApiGetCompanyByExternalReference(string authToken, string externalReference)
        {
            JObject retVal;
            using (var context = new ConnectedByGlobalCredentialsContext(authToken))
            {
                var foundCompanyByExternalReferenceJ = await context.Client.Companies.GetItemByExternalReference(externalReference, true);
                retVal = foundCompanyByExternalReferenceJ;
                Logger.Log.Info("GetCompanyByExternalReference: JObject: " + foundCompanyByExternalReferenceJ);
            }

            return retVal;
        }

        /// <summary>
        /// Follows CreateCompany's pattern. Status 0 comes with the id the API returns, Status 2
        /// when that id is not positive, and Status 1 with the message on an exception.
        /// </summary>
        public ICompanyResponse UpdateCompany(string authToken, IWebApiCompanyUpdateWrap company)
        {
            ICompanyResponse response = new CompanyResponse();

            try
            {
                string jsonCompany = JsonConvert.SerializeObject(company);

                Logger.Log.Info("UpdateCompany: json: " + jsonCompany);

                long id = WebApiUpdateCompany(authToken, jsonCompany.ToJObject()).GetAwaiter().GetResult();
                if (id > 0)
                {
                    response.Status = 0;
                    response.Data = id;
                }
                else
                {
                    response.Status = 2;
                }
            }
            catch (Exception ex)
            {
                response.Status = 1;
                response.Message = ex.Message;
            }

            return response;
        }

        private async Task<long> WebApiUpdateCompany(string authToken, JObject company)
        {
            long newId = 0;

            using (var context = new ConnectedByGlobalCredentialsContext(authToken))
            {
                newId = await context.Client.Companies.Update(company);
                Logger.Log.Info("UpdateCompany: Id: " + newId);

            }
            return newId;
        }

        /// <summary>
        /// Returns the API's deleted flag unchanged; exceptions are not caught here.
        /// </summary>
        public bool DeleteCompanyByExternalReference(string authToken, string externalReference)
        {
            return WebApiDeleteCompanyByExternalReference(authToken, externalReference).GetAwaiter().GetResult();
        }
        private async Task<bool> WebApiDeleteCompanyByExternalReference(string authToken, string externalReference)
        {
            bool deleted = false;

            using (var context = new ConnectedByGlobalCredentialsContext(authToken))
            {
                deleted = await context.Client.Companies.DeleteByExternalReference(externalReference, true);
                Logger.Log.Info("DeleteCompanyByExternalReference: {0} deleted: {1}", externalReference, deleted.ToString());
            }
            return deleted;
        }

        /// <summary>
        /// The double id is cast to long, which drops any fraction: 12.9 becomes 12, and the
        /// company with id 12 is fetched.
        /// </summary>
        public IWebApiCompanyUpdateWrap GetCompany(string authToken, double id)
        {

            var foundCompanyByIdJArray = WebApiGetCompany(authToken, (long)id).GetAwaiter().GetResult();
            return new WebApiCompanyUpdateWrap(foundCompanyByIdJArray);
        }
        private async Task<JObject> WebApiGetCompany(string authToken, long id)
        {
            
            JObject retVal;
            using (var context = new ConnectedByGlobalCredentialsContext(authToken))
            {
                var foundCompanyByIdJ = await context.Client.Companies.Get(id);
                retVal = foundCompanyByIdJ;
                Logger.Log.Info("GetCompany: JObject: " + foundCompanyByIdJ);
            }
            return retVal;
        }

        /// <summary>
        /// Same cast as GetCompany: a fractional id is truncated toward zero before the delete
        /// request.
        /// </summary>
        public bool DeleteCompany(string authToken, double id)
        {
            return WebApiDeleteCompany(authToken, (long)id).GetAwaiter().GetResult();
        }
        private async Task<bool> WebApiDeleteCompany(string authToken, long id)
        {
            bool deleted = false;

            using (var context = new ConnectedByGlobalCredentialsContext(authToken))
            {
                deleted = await context.Client.Companies.Delete(id);
                Logger.Log.Info("DeleteCompany: {0} deleted: {1}", id.ToString(), deleted.ToString());
            }
            return deleted;
        }

        /// <summary>
        /// Pages through the API with skip and top, with top fixed at 20, and stops at the first
        /// page shorter than 20. For 45 matches the calls use skip 0, 20 and 40 and get 20, 20 and
        /// 5 rows. For exactly 40 matches, a third call with skip 40 returns 0 rows and ends the
        /// loop.
        /// </summary>
        public IListCompaniesLookup GetAllCompaniesModifiedSince(string authToken, DateTime from)
        {
            
            int skip = 0;
            int top = 20;
            bool continueReading = true;
            // Only these five fields are requested, the same five properties
            // WebApiCompanyLookupWrap declares.
            string[] select = { "id", "code", "companyName", "vatId", "lastModifiedDate" };
            List<IWebApiCompanyLookupWrap> companies = new List<IWebApiCompanyLookupWrap>();
            while (continueReading)
            {
                var companiesResult = WebApiGetAllCompaniesModifiedSinceWithSelect(authToken, from, select, skip, top).GetAwaiter().GetResult();
                // Count < top is the only exit, so a page of exactly 20 rows always triggers
                // another request.
                if (companiesResult.Count > 0) companies.AddRange(companiesResult);
                if (companiesResult.Count < top)
                {
                    continueReading = false;
                }
                else
                {
                    skip = skip + top;
                }
            }
            return new ListCompaniesLookup(companies);
        }
        /// <summary>
        /// The defaults of skip 0 and top 100 apply only to callers that omit them; both loops in
        /// this class pass top 20.
        /// </summary>
        private async Task<List<IWebApiCompanyLookupWrap>> WebApiGetAllCompaniesModifiedSinceWithSelect(string authToken, DateTime from, string[] select, int skip = 0, int top = 100)
        {
            List<IWebApiCompanyLookupWrap> companies = new List<IWebApiCompanyLookupWrap>();

            using (var context = new ConnectedByGlobalCredentialsContext(authToken))
            {
                var allCompanies = await context.Client.Companies.GetAllItemsModifiedSince(from, skip, top, select);
                // Only the count is logged when the result is non-null; a null result is read as
                // an empty page.
                if (allCompanies != null) Logger.Log.Info("GetAllCompaniesModifiedSince: Count: {0} Skip: {1} Top: {2}", allCompanies.Count.ToString(), skip.ToString(), top.ToString());
                if (allCompanies == null) return companies;
                
                //Export companies
                foreach (JObject c in allCompanies.Children())
                {
                    IWebApiCompanyLookupWrap company = new WebApiCompanyLookupWrap();
                    company = c.ToObject<WebApiCompanyLookupWrap>();
                    companies.Add(company);
                }
            }
            return companies;
        }

        /// <summary>
        /// Uses the same paging as GetAllCompaniesModifiedSince, with from passed as null and
        /// excludeDeleted as true, and collects every page into one lookup list.
        /// </summary>
        public IListCompaniesLookup GetNotMappedCompanies(string authToken)
        {
            
            int skip = 0;
            int top = 20;
            bool continueReading = true;
            string[] select = { "id", "code", "companyName", "vatId", "lastModifiedDate" };
            // from stays null for every page, so each request carries the same filter and only
            // skip changes.
            DateTime? from = null;
            bool excludeDeleted = true;
            List<IWebApiCompanyLookupWrap> companies = new List<IWebApiCompanyLookupWrap>();
            while (continueReading)
            {
                var companiesResult = WebApiGetNotMappedItems(authToken, from, excludeDeleted, select, skip, top).GetAwaiter().GetResult();
                if (companiesResult.Count > 0) companies.AddRange(companiesResult);
                if (companiesResult.Count < top)
                {
                    continueReading = false;
                }
                else
                {
                    skip = skip + top;
                }
            }
            return new ListCompaniesLookup(companies);
        }
        private async Task<List<IWebApiCompanyLookupWrap>> WebApiGetNotMappedItems(string authToken, DateTime? from, bool excludeDeleted, string[] select, int skip = 0, int top = 100)
        {
            
            List<IWebApiCompanyLookupWrap> companies = new List<IWebApiCompanyLookupWrap>();

            using (var context = new ConnectedByGlobalCredentialsContext(authToken))
            {
                var allCompanies = await context.Client.Companies.GetNotMappedItems(from, excludeDeleted, skip, top, select);
                // As above, a null result is logged nothing and read as an empty page.
                if (allCompanies != null) Logger.Log.Info("GetNotMappedItems: Count: {0} Skip: {1} Top: {2}", allCompanies.Count.ToString(), skip.ToString(), top.ToString());
                // Returning the empty list here makes the caller's loop see a zero-row page and
                // stop.
                if (allCompanies == null) return companies;
                
                //Export companies
                foreach (JObject c in allCompanies.Children())
                {
                    IWebApiCompanyLookupWrap company = new WebApiCompanyLookupWrap();
                    company = c.ToObject<WebApiCompanyLookupWrap>();
                    companies.Add(company);
                }
            }
            return companies;
        }
        #endregion
        #endregion
    }
}
