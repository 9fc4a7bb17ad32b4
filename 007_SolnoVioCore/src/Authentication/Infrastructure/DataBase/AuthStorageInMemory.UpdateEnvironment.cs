/*
 * Applies a partial JSON update to a stored environment record. The JSON text is parsed and its id
 * and scope are read. Inside a transaction the code loads the record and checks the scope and
 * description. It then overlays every incoming property onto the record's JSON form and stamps the
 * time. Finally it saves the record, persists and reloads the environment data, and commits. The
 * result is the record read back by its new scope.
 */
namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    using System;
    using System.ComponentModel;
    using System.Linq;
    using Simple.Data;
    using System.Dynamic;
    using Model;
    using Newtonsoft.Json.Linq;
    using System.Net.Http;
    using Newtonsoft.Json;
    using SolraDex.IO;
    using SolraDex.Common.Security;
    using SolraDex.Security.Cryptography;
    using WebApi.Shared;

    public partial class AuthStorageInMemory : IAuthDataFactory, IConnectionStringSearcher, IStorageProvider
    {
        #region IAuthStorageFactory 

        /// <summary>
        /// Update:
        ///  - Environment with ID: 1 cannot be changed.
        ///  - Scope is required and must not belong to another environment.
        /// </summary>
        /// <param name="envDto"></param>
        /// <returns></returns>
        public AuthEnv UpdateEnvironment(string envDto)
        {
            if (envDto == null || String.IsNullOrEmpty(envDto))
                throw new ArgumentNullException("envDto");            

            AuthEnv env;

            // Malformed JSON makes Parse throw before any database work starts.
            JObject envObj = JObject.Parse(envDto);

            int envId = envObj.Value<int>("id");

            if (envId == 1)
                throw new InvalidOperationException("Sorry but environment with <ID> '1' is for internal use. Editing is not allowed!");           


            // A JSON null scope gives an empty string, which the check below rejects.
            var envScope = envObj["scope"] != null ? envObj["scope"].ToString() : null;                        

            using (var t = _db.BeginTransaction())
            {               
                env = _db.Environments.FindById(envId);

                if (env == null)
                {
                    var message = String.Format("Environment with ID: {0} not found!", envId);
                    throw new InvalidOperationException(message);
                }                    
                
                // The scope is checked only after the lookup, so an unknown id is reported before
                // a missing scope.
                if (String.IsNullOrEmpty(envScope))
                {
                    var message = String.Format("Update Environment {0} new value of Scope is Null or Empty!", envId);
                    throw new InvalidOperationException(message);
                }                    

                // The record being updated is excluded, so keeping its own scope is allowed while
                // another record's scope is rejected.
                var envWithScope = _db.Environments.FindAll(_db.Environments.Id != envId && _db.Environments.Scope == envScope).ToList();

                if(envWithScope.Count > 0)
                {
                    var message = String.Format("Update Environment with id {0} failed! Value of <Scope> '{1}' already exist!", envId, envScope);
                    throw new InvalidOperationException(message);
                }                    

                var envDescription = envObj["description"];

                // A description is validated only when sent; omitting it keeps the stored value,
                // but whitespace-only text such as "  " is rejected.
                if(envDescription != null)
                {
                    var description = envDescription.ToString();
                    if(String.IsNullOrEmpty(description.Trim()))
                    {
                        var message = String.Format("Update Environment with id {0} failed! Value of <Description> cannot be Null or Empty!", envId);
                        throw new InvalidOperationException(message);
                    }
                }

                // Round-tripping through JSON lets any subset of fields be merged by name without
                // mapping each property.
                var dbEnv = JObject.Parse(env.ToJson());

                //Update Properties 
                foreach (var item in envObj.Properties())
                {
                    // Incoming values win, so {"id":5,"scope":"x"} changes only scope on record 5
                    // and leaves its other fields untouched.
                    dbEnv[item.Name] = item.Value;
                }

                env = dbEnv.ToObject<AuthEnv>();

                env.TimeStamp = DateTime.UtcNow;

                _db.Environments.Update(env);

                // Storage is written and environments are reloaded before the commit, all still
                // inside the transaction.
                UpdateStorage();
                ReloadEnvironments();

                t.Commit();                
            }

            return _db.Environments.FindByScope(envScope);
        }

        #endregion
    }
}
