using System.Collections.Generic;
using SolraDex.AlyCE.MetaData.Descriptors;

namespace SolraDex.AlyCE.ProjectGenerator.Model.Dependency
{
    /// <summary>
    /// A node in the Dependency
    /// </summary>
    internal class ComponentNode
    {
        public ComponentNode(string serverAssemblyName, string webapiAssemblyName, string componentName, string groupName, IList<BizHolder> objects)
        {
            ServerAssemblyName = serverAssemblyName;
            WebApiAssemblyName = webapiAssemblyName;
            ComponentName = componentName;
            GroupName = groupName;
            Objects = objects;
        }

        /// <summary>
        /// Project Name which represents this node.
        /// </summary>
        public string WebApiAssemblyName { get; private set; }

        public string ServerAssemblyName { get; private set; }

        /// <summary>
        /// Development partner component name.
        /// </summary>
        public string ComponentName { get; private set; }

        /// <summary>
        /// Group name
        /// </summary>
        public string GroupName { get; private set; }

        /// <summary>
        /// List of biz holder objects in the project
        /// </summary>
        public IList<BizHolder> Objects { get; private set; }

        protected bool Equals(ComponentNode other)
        {
            return string.Equals(ServerAssemblyName, other.ServerAssemblyName);
        }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj)) return false;
            if (ReferenceEquals(this, obj)) return true;
            // An exact type match is required, so a subclass instance never equals a
            // ComponentNode.
            if (obj.GetType() != typeof(ComponentNode)) return false;
            return Equals((ComponentNode)obj);
        }

        public override int GetHashCode()
        {
            // A null server name hashes to 0, consistent with string.Equals treating two nulls as
            // equal.
            return ServerAssemblyName != null ? ServerAssemblyName.GetHashCode() : 0;
        }

        /// <summary>
        /// Computes the name of the biz project based on the specified projecttype by the specified node.
        /// </summary>
        /// <param name="bizType">Project type</param>
        /// <returns>Project name corresponding to the specified node</returns>
        public string GetAssemblyName(ProjectType bizType)
        {
            // Any project type other than Server or WebApi yields an empty string, not null.
            if (bizType == ProjectType.Server)
                return ServerAssemblyName;
            else if (bizType == ProjectType.WebApi)
                return WebApiAssemblyName;
            else return string.Empty;
        }

        public override string ToString()
        {
            return ServerAssemblyName;
        }
    }

    /// <summary>
    /// Wraps one descriptor; a default instance holds a null Biz.
    /// </summary>
    internal struct BizHolder
    {
        public IBizDescriptor Biz { get; set; }

        public BizHolder(IBizDescriptor biz)
            : this()
        {
            this.Biz = biz;
        }
    }


}
