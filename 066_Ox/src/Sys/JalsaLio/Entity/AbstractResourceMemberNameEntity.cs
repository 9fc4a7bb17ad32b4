// Written from the callers in this part (the original file is missing): a provider of member
// names that reads them from a resource table.
using System;
using System.Resources;

namespace Ox.Sys.JalsaLio.Entity
{
    /// <summary>
    /// Names a member by the string of its member name in the resources; a member with no string
    /// keeps its own name.
    /// </summary>
    public abstract class AbstractResourceMemberNameEntity : IProviderMemberNameEntity
    {
        /// <summary>The resources that hold the names.</summary>
        protected abstract ResourceManager Resource { get; }

        public string GetName(IDescriptionEntity descriptionEntity, IDescriptionMemberEntity descriptionMember)
        {
            if (descriptionMember == null || descriptionMember.MemberInfos == null)
                return null;
            return Resource.GetString(descriptionMember.MemberInfos.Name);
        }
    }
}
