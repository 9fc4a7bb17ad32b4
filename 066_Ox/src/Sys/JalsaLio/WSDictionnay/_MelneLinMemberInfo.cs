/*
 * Adds the reflected member that the attribute points at; derived classes cast it to Type for a
 * service contract or to MethodInfo for a method.
 */
using System.Reflection;
using System.Xml.Serialization;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.WSDictionnay 
{
    using System;
	

	using Ox.Framework.Sys;
    using Ox.Framework.Sys.Interfaces;
    using Ox.Sys.JalsaLio;

    [System.Serializable]
    public abstract class _MelneLinMemberInfo<T> : _MelneLinInfo<T> , _IMelneLinMemberInfo where T : _MelneLinMemberInfoAttribute 
    {
        protected _MelneLinMemberInfo(T melneLinMemberInfo) : base(melneLinMemberInfo)
        {

        }

        [XmlIgnore]
        public System.Reflection.MemberInfo MemberInfo
        {
            get { return base._WSInfoAttribute.MemberInfo; }
        }
    }
}
