/*
 * Predicates used by MelneLinInfos.FindWSMethodByName. Real methods are matched on their reflected
 * member name, while virtual methods, which have no member of their own, are matched on their
 * declared Name. Both use OxRuntimeWSDictionnary.Comparer.
 */
using Ox.Sys.JalsaLio.Contracts;
using PredicateExtension =Ox.Framework.Sys.Utils.CollectionUtils;
using MemberInfo = System.Reflection.MemberInfo;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;

namespace Ox.Sys.JalsaLio.WSDictionnay
{
    internal sealed class FindWSMethodInfosByMemberName : PRISATROAbstractPredicate<IMelneLinMethodInfos, string>
    {
        protected override bool  FctPredicate(IMelneLinMethodInfos val)
        {
            return OxRuntimeWSDictionnary.Comparer.Equals(val.MemberInfo.Name, Value);
        }

        #region PredicateInt Members

        public FindWSMethodInfosByMemberName(string value, System.Collections.Generic.IEnumerable<IMelneLinMethodInfos> wsInfos) : base(value, wsInfos)
        {

        }

        #endregion
    }

    internal sealed class FindWSVirtualMethodInfosByName : PRISATROAbstractPredicate<IMelneLinVirtualMethodInfos,string>
    {

        protected override bool FctPredicate(IMelneLinVirtualMethodInfos val)
        {
            return OxRuntimeWSDictionnary.Comparer.Equals(val.Name, Value);
        }

        #region PredicateInt Members

        public FindWSVirtualMethodInfosByName(string value, System.Collections.Generic.IEnumerable<IMelneLinVirtualMethodInfos> wsInfos)
            : base(value, wsInfos)
        {

        }

        #endregion
    }
}
