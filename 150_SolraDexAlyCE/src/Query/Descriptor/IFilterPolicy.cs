#region

using System.Collections.Generic;

#endregion

namespace SolraDex.AlyCE.Query.Descriptor
{
    /// <summary>
    /// 过滤条件策略，主要用于处理每个策略实体的查询需求
    /// </summary>
    public interface IFilterPolicy
    {
        /// <summary>
        ///  获取 要忽略的策略名称列表,默认的加载策略是同时加载带有 用户普通权限策略和管理员策略的实体
        ///  但是如果这里过此实体时,那么加载带有策略名称的权限	
        /// </summary>
        IList<string> PoliciesToIgnore { get; }
    }
}
