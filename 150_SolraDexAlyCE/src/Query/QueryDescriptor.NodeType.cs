using System.Runtime.Serialization.Formatters.Binary;
using System.Xml.Serialization;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.Protocol.Common;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Utilities;

namespace SolraDex.AlyCE.Query
{
    /// <summary>
    /// 可能的节点类型
    /// </summary>
    public enum QueryDescriptorNodeType
    {
        /// <summary>
        /// 上下文实体
        /// </summary>
        Entity, 

        /// <summary>
        /// 引用实体
        /// </summary>
        External, 

        /// <summary>
        /// 自定义实体
        /// </summary>
        CustomExternal, 

        /// <summary>
        /// 使用下一个实体完成一个次级子查询（Z2E模式专用）
        /// </summary>
        Extension, 

        /// <summary>
        /// 属性节点（自动产生的Where/Order/Group/Select列的代表的虚拟节点）
        /// </summary>
        Property, 

        /// <summary>
        /// 自定义节点
        /// </summary>
        Custom,

        // Names of the same kinds used by the metadata inspector, the query manager and the
        // policies (149) and by the SQL executor (151). A root and an entity reached from its
        // dependent side (internal relation) are Entity; a column is Property; a free extension
        // (the extended attributes table) is Extension.
        Root = Entity,
        Owner = Entity,
        LinkedProperty = Property,
        PropertyField = Property,
        Column = Property,
        LinkedExtension = Extension,
        Extended = Extension,
        /// <summary>
        /// Entity reached from its principal side (external relation)
        /// </summary>
        LinkedEntity = 6,
        Collection = LinkedEntity,
        /// <summary>
        /// The node of the entity itself: never joined
        /// </summary>
        Self = 7,
        /// <summary>
        /// Entity joined only through its custom relation
        /// </summary>
        CollectionClosure = 8,
        // The names the UI lookup filters (163) give the entity nodes under the root: the tables
        // of internal relations and the views of external ones.
        Table = Entity,
        View = LinkedEntity
    }
}
