using System;
using System.Linq;
using System.Net;
using FenriVia.Configurator.Models;
using FenriVia.Configurator.Repositories;
using FenriVia.Configurator.Repositories.DTOs;
using FenriVia.Configurator.Utilities;
using Xunit;

namespace Configurator.Tests
{
    /// <summary>The configurator's repositories against the web API's /api/auth routes.</summary>
    [Collection("SolnoVio")]
    public class RepositoryTests
    {
        private static string Unique(string prefix)
        {
            return prefix + Guid.NewGuid().ToString("n").Substring(0, 8);
        }

        private static IAuthUserDTO NewUser(string name)
        {
            var repository = new UsersRepository();
            var id = repository.Set(new AuthUserModel { Name = name, Password = "pw" }.ToDTO());
            return repository.Get(id);
        }

        [Fact]
        public void Users_are_inserted_listed_updated_and_deleted()
        {
            var repository = new UsersRepository();
            var name = Unique("user");

            var user = NewUser(name);
            Assert.True(user.id > 1);
            Assert.Equal(name, user.name);
            Assert.Contains(repository.List(), u => u.id == user.id);

            user.name = name + "x";
            Assert.Equal(user.id, repository.Set(user));
            Assert.Equal(name + "x", repository.Get(user.id).name);

            Assert.True(repository.Del(user.id));
            var missing = Assert.Throws<ResponseException>(() => repository.Get(user.id));
            Assert.Equal(HttpStatusCode.NotFound, missing.StatusCode);
        }

        [Fact]
        public void A_refused_user_brings_the_service_reason()
        {
            var taken = Assert.Throws<ResponseException>(() => new UsersRepository().Set(new AuthUserModel { Name = "webapiadmin", Password = "pw" }.ToDTO()));
            Assert.Equal(HttpStatusCode.BadRequest, taken.StatusCode);
            Assert.Contains("already exist", taken.Message);
        }

        [Fact]
        public void Claims_are_inserted_listed_and_updated_and_wfo_claims_stay_out()
        {
            var repository = new ClaimsRepository();
            var type = Unique("demo:");

            var id = repository.Set(new AuthClaimModel { Type = type, Value = "a" }.ToDTO());
            var claim = repository.Get(id);
            Assert.Equal("a", claim.default_value);

            claim.default_value = "b";
            Assert.Equal(id, repository.Set(claim));
            Assert.Equal("b", repository.Get(id).default_value);

            var list = repository.List();
            Assert.Contains(list, c => c.type == type);
            Assert.Contains(list, c => c.type == "webapi:infrastructure:role");
            Assert.DoesNotContain(list, c => c.type.StartsWith("wfo", StringComparison.OrdinalIgnoreCase));
        }

        [Fact]
        public void Environments_are_listed_all_or_production_only()
        {
            var repository = new EnvsRepository();

            var all = repository.List(false);
            var admin = Assert.Single(all, e => e.id == 1);
            Assert.Equal("webapi_admin", admin.scope);
            Assert.DoesNotContain(repository.List(true), e => e.id == 1);
            Assert.Equal("webapi_admin", repository.Get(1).scope);
        }

        [Fact]
        public void A_user_copy_clones_the_claims_which_are_then_saved()
        {
            var users = new UsersRepository();
            var identities = new UserClaimsRepository();
            var source = users.Get(1);
            var target = NewUser(Unique("user"));

            Assert.True(users.Copy(source, target));
            var identity = identities.Get(target.id);
            Assert.Equal(target.id, identity.user_id);
            var role = Assert.Single(identity.claims, c => c.claim_type == "webapi:infrastructure:role");
            Assert.Equal("admin", role.claim_value);

            role.claim_value = "user";
            identity.claims.RemoveAll(c => c != role);
            Assert.True(identities.Set(identity));
            var saved = Assert.Single(identities.Get(target.id).claims);
            Assert.Equal("user", saved.claim_value);

            // The set read before the save is stale now: the service refuses it.
            var stale = Assert.Throws<ResponseException>(() => identities.Set(identity));
            Assert.Contains("User data is changed", stale.Message);
        }

        [Fact]
        public void Wrong_credentials_are_refused_with_401()
        {
            ConfiguratorFixture.LogIn("wrong");
            try
            {
                var refused = Assert.Throws<ResponseException>(() => new UsersRepository().List());
                Assert.Equal(HttpStatusCode.Unauthorized, refused.StatusCode);
            }
            finally
            {
                ConfiguratorFixture.LogIn("webapiadmin");
            }
        }
    }
}
