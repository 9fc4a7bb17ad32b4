/*
 * Declares an empty partial part of AuthStorageInMemory, plus an abstract base that holds users,
 * claims, user-claim links and environments as public lists, leaving loading, saving and
 * connection tests to subclasses.
 */
using System.Collections.Generic;
using SolnoVio.Core.Authentication.Infrastructure.DataBase.Model;
using Newtonsoft.Json;
using WebApi.Shared;
namespace SolnoVio.Core.Authentication.Infrastructure.DataBase
{
	public partial class AuthStorageInMemory : IAuthDataFactory, IConnectionStringSearcher, IStorageProvider
	{
	}

public abstract class BaseAuthStorage : IAuthStorage
{
		public IList<User> Users;
		public IList<AuthClaim> Claims;
		public IList<UserClaims> UserClaims;
		public IList<AuthEnv> Environments;

		/// <summary>
		/// Every list starts empty here, so the fields are non-null before any LoadData call fills
		/// them.
		/// </summary>
		protected BaseAuthStorage()
		{
			Users = new List<User>();
			Claims = new List<AuthClaim>();
			UserClaims = new List<UserClaims>();
			Environments = new List<AuthEnv>();
		}

		public abstract bool SaveData();

		public abstract bool LoadData();

		public abstract bool LoadEnvironments();

		public abstract bool TestEnvironmentConnection(int envId);

		public abstract TypeOfStorage GetTypeOfStorage();
}
}
