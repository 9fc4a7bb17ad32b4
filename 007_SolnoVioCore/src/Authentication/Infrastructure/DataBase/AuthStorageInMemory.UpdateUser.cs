/*
 * Applies a partial JSON update to an existing user inside a transaction. It checks that the id
 * exists, that any supplied name is non-empty and unused by other users, and that any supplied
 * password hash is non-empty. It then overlays the JSON fields on the stored record, stamps the
 * UTC time, saves and commits.
 */
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using Simple.Data;
using System;
using System.Collections.Generic;
using System.Dynamic;
using System.Linq;
using WebApi.Shared;

namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
    public partial class AuthStorageInMemory : IAuthDataFactory, IConnectionStringSearcher, IStorageProvider
    {
        ///// User Id must exist in DB else Exception
        ///// User Name could or not exist in DB, If Name exist on another user Exception

        public Model.User UpdateUser(string userDto)
        {
            // Null or empty input is rejected before a transaction is opened.
            if (string.IsNullOrEmpty(userDto))
                throw new ArgumentNullException("userDto");


            int rowAffected;
            Model.User userRes;



            using (var transaction = _db.BeginTransaction())
            {

                JObject user = JObject.Parse(userDto);

                // Only "id" selects the row; every other field is optional and only overwrites
                // what it names.
                int userIdPatchToUpdate = user.Value<int>("id");
                

                userRes = _db.Users.FindById(userIdPatchToUpdate);
                if (userRes == null)
                    throw new KeyNotFoundException(string.Format("User with ID: {0} not found ! ", userIdPatchToUpdate));

                if (user["name"] != null)
                {
                    string accountTestName = user["name"].ToString();
                    if (string.IsNullOrEmpty(accountTestName))
                        throw new InvalidOperationException(string.Format("Update User {0} value of Name is null or empty !", userIdPatchToUpdate));


                    // Excluding the user's own id lets a request that repeats the current name
                    // pass; renaming user 5 to a name held by user 7 throws.
                    bool exsitAccountWithName =
                        _db.Users.FindAll(_db.Users.Name == accountTestName && _db.Users.Id != userIdPatchToUpdate).ToList<Model.User>().Count != 0;

                    if (exsitAccountWithName)
                        throw new InvalidOperationException(string.Format("Update User {0} new value of Name: {1} already exist !", userIdPatchToUpdate, accountTestName));

                }

                if (user["password_hash"] != null)
                {
                    string accountTestName = user["password_hash"].ToString();
                    if (string.IsNullOrEmpty(accountTestName))
                        throw new InvalidOperationException(string.Format("Update User {0} value of Password is null or empty !", userIdPatchToUpdate));
                }

                // Serializing the stored record lets each supplied property replace the matching
                // one by name, while properties absent from the input keep their stored values.
                JObject value = JObject.Parse(userRes.ToJson());

                foreach (JProperty property in user.Properties())
                {
                    value[property.Name] = property.Value;
                }

                userRes = value.ToObject<Model.User>();

                //Add latest Timestamp
                userRes.TimeStamp = DateTime.UtcNow;

                // Any exception thrown before Commit leaves the transaction disposed without
                // committing.
                rowAffected = _db.Users.Update(userRes);
                this.UpdateStorage();

                transaction.Commit();
            }



            // Returns null when the update reports no affected rows.
            return rowAffected > 0 ? userRes : null;
        }
    }
}
