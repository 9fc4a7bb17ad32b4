/*
 * Fetches every user for COM callers. GetAllUser pages through the web API by blocking on the
 * async WebApiGetAllUser; each call opens its own credentials context, reads a JSON array and
 * copies the known properties of each item into a WebApiUserWrap. The pages are gathered into a
 * ListUsers inside a UserResponse with Status 0, or the response gets Status 1 and the exception
 * message. Utils holds helpers that run an action against a fresh disposable context, build
 * service URIs from the Globals settings, and wrap an auth token for explicit use.
 */
using Newtonsoft.Json.Linq;
using System;
using System.Linq;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Threading.Tasks;
using SolraDex.EasyCRM.EasyLink.DataModels.Authentication;

namespace DorviTia
{
    [ComVisible(true)]
    [Guid("2fdb675c-1a42-4a0e-8824-3d01fb02226a")]
    [ClassInterface(ClassInterfaceType.None)]
    public class Users : IUsers
    {        
        /// <summary>
        /// Never throws to the COM caller: an exception on any page, even after earlier pages
        /// succeeded, drops the users already collected and returns Status 1 with ex.Message; Data
        /// is not assigned on that path.
        /// </summary>
        public IUserResponse GetAllUser(string authToken)
        {
            var response = new UserResponse();

            try
            {
                var clientWrapList = new List<IWebApiUserWrap>();

                var variable = true;
                int skip = 0;
                // Passing top explicitly overrides the default of 100 in WebApiGetAllUser.
                int top = 20;
                // The loop ends on the first page shorter than top. With 45 users the calls use
                // skip 0, 20 and 40, get 20, 20 and 5 rows, and stop after 45; with exactly 40
                // users a third call at skip 40 returns 0 rows and ends it.
                while (variable == true)
                {
                    // GetAwaiter().GetResult() blocks this thread until the page arrives and
                    // rethrows the original exception, not an AggregateException.
                    var cl = WebApiGetAllUser(authToken, skip, top).GetAwaiter().GetResult();
                    if (cl.Count > 0)
                        clientWrapList.AddRange(cl);

                    if (cl.Count < top)
                    {
                        variable = false;
                    }
                    else
                    {
                        skip = skip + top;
                    }
                }

                IListUsers listWrap = new ListUsers(clientWrapList);

                response.Status = 0;
                response.Data = listWrap;

                return response;
            }
            catch (Exception ex)
            {
                response.Status = 1;
                response.Message = ex.Message;
                return response;
            }
        }

        /// <summary>
        /// Each call opens and disposes its own context, so every page builds a new client from
        /// authToken.
        /// </summary>
        private async Task<List<IWebApiUserWrap>> WebApiGetAllUser(string authToken, int skip = 0, int top = 100)
        {
            var clientWrapList = new List<IWebApiUserWrap>();
            using (var context = new ConnectedByGlobalCredentialsContext(authToken))
            {
                JArray list = await context.Client.Users.GetAllUsers(skip, top);
                // Only the count is logged when the list is non-null; a null list is read as an
                // empty page.
                if (list != null) Logger.Log.Info("GetAllUsers: Count: " + list.Count);
                if (list == null) return clientWrapList;
                // Property names match case-sensitively; a missing property leaves the default
                // value (null strings, id 0, createdDate as default(DateTime)), while a value that
                // can't convert makes the (int) or (DateTime) cast throw, which fails the whole
                // GetAllUser.
                foreach (var item in list.Children())
                {
                    IWebApiUserWrap clientWrap = new WebApiUserWrap();
                    // Each FirstOrDefault below scans the item's properties from the start, so for
                    // each item the property list is scanned once per field.
                    var itemProperties = item.Children<JProperty>();
                    var userAccount = itemProperties.FirstOrDefault(x => x.Name == "userAccount");
                    if (userAccount != null)
                    {
                        Logger.Log.Info("GetAllUsers: userAccount: " + userAccount.Value.ToString());
                        clientWrap.userAccount = userAccount.Value.ToString();
                    }
                    var name = itemProperties.FirstOrDefault(x => x.Name == "name");
                    if (name != null) clientWrap.name = name.Value.ToString();
                    var surname = itemProperties.FirstOrDefault(x => x.Name == "surname");
                    if (surname != null) clientWrap.surname = surname.Value.ToString();
                    var id = itemProperties.FirstOrDefault(x => x.Name == "id");
                    if (id != null) clientWrap.id = (int)id.Value;
                    var createdDate = itemProperties.FirstOrDefault(x => x.Name == "createdDate");
                    if (createdDate != null) clientWrap.createdDate = (DateTime)createdDate.Value;
                    clientWrapList.Add(clientWrap);
                }
            }
            return clientWrapList;
        }
    }
    #region tools
    /// <summary>
    /// Helpers that pass the Globals connection settings and explicit token handling to the
    /// EasyLink library.
    /// </summary>
    public static class Utils
    {
        /// <summary>
        /// Creates the context with its parameterless constructor, awaits the action, and disposes
        /// the context in finally even if the action throws; if the constructor throws, testContext
        /// stays null, nothing is disposed and the exception propagates.
        /// </summary>
        public static async Task ExecuteAsync<TTestContext>(Func<TTestContext, Task> testAction) where TTestContext : class, IDisposable, new()
        {
            TTestContext testContext = null;

            try
            {
                testContext = new TTestContext();

                await testAction(testContext);
            }
            finally
            {
                if (testContext != null)
                {
                    testContext.Dispose();
                }
            }
        }

        /// <summary>
        /// Reads Globals.WebServiceAddress and Globals.WebApiVersion on every call, so changes to
        /// them apply to the next URI built; optional parts left out are passed on as null.
        /// </summary>
        public static Uri GetServiceUri(string controllerName, string levelOfDetail = null, string action = null, string pk = null, string querystring = null)
        {
            return SolraDex.EasyCRM.EasyLink.Utils.WebApiUtils.GetServiceUri(Globals.WebServiceAddress, Globals.WebApiVersion, controllerName, levelOfDetail, action, pk, querystring);
        }       

        /// <summary>
        /// Wraps the token in AuthTokenMode.Explicit, so the token given here is the one the
        /// container holds.
        /// </summary>
        public static IAuthTokenContainer GetAuthTokenContainer(string authToken)
        {
            return new AuthTokenContainer(authToken, AuthTokenMode.Explicit);
        }

        
    }
    #endregion tools
    #region implements
    /// <summary>
    /// Filled by WebApiGetAllUser; with ClassInterfaceType.None, COM clients see only
    /// IWebApiUserWrap.
    /// </summary>
    [ComVisible(true)]
    [Guid("5de0e8c1-1f2e-4c24-a756-591257857e48")]
    [ClassInterface(ClassInterfaceType.None)]
    public class WebApiUserWrap : IWebApiUserWrap
    {
        public DateTime createdDate { get; set; }
        public int id { get; set; }
        public string name { get; set; }
        public string surname { get; set; }
        public string userAccount { get; set; }
    }
    #endregion implements       
}
