/*
 * Predicate matching OxId method entries whose WSMethodInfos reports, through its Contains method,
 * holding the given integer.
 */
using System;
using System.Collections.Generic;

using Ox.Sys.JalsaLio.Contracts;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;

namespace Ox.Sys.JalsaLio.WSDictionnay
{
    internal sealed class FindOxIdMethodInfoByOxId : PRISATROAbstractPredicate<IOxIdMethodInfo, int>
    {
        #region TDAbstractPredicate<IMelneLinInfos,string> Membres

        protected override bool FctPredicate(IOxIdMethodInfo val)
        {
            return val.WSMethodInfos.Contains(this.Value);
        }


        #endregion

        public FindOxIdMethodInfoByOxId(int value, IEnumerable<IOxIdMethodInfo> wsInfos)
            : base(value, wsInfos)
        {

        }
    }
}
