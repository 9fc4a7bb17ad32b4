/*
 * Offers biz-object and service creation through one class by forwarding every call to a
 * BizFactory it builds in its constructor. Only the two name-keyed methods add argument checks of
 * their own.
 */
using SolraDex.AlyCE.Biz;

namespace SolraDex.AlyCE.UI.Common.Services
{

	public class BizService : IBizService, IBizFactory
	{
		private readonly IBizFactory _factory;

		public BizService()
		{
			_factory = new BizFactory();
		}

		public TBiz CreateBiz<TBiz>() where TBiz : class, IBiz
		{
			return _factory.CreateBiz<TBiz>();
		}

		public IBiz CreateBiz(string bizName)
		{
			// Null and empty names both raise ArgumentNullException before the factory is reached.
			if (string.IsNullOrEmpty(bizName))
			{
				throw new System.ArgumentNullException("bizName");
			}

			return _factory.CreateBiz(bizName);
		}

		public IBiz CreateBizFromEntityRoot(string entityRootName)
		{
			if (string.IsNullOrEmpty(entityRootName))
			{
				throw new System.ArgumentNullException("entityRootName");
			}

			return _factory.CreateBizFromEntityRoot(entityRootName);
		}
		
		/// <summary>
		/// No checks here: the assembly and class names reach the factory exactly as given.
		/// </summary>
		public TBiz CreateBiz<TBiz>(string assemblyName, string fullClassName)
		{
			return _factory.CreateBiz<TBiz>(assemblyName, fullClassName);
		}

		public TService CreateService<TService>() where TService : class, IServiceActivation
		{
			return _factory.CreateService<TService>();
		}
	}
}
