/*
 * Predicate matching service infos whose OxGroupeId equals the given group id; the dictionary's
 * FindAll runs it over the array from WSInfos to collect every service sharing that group.
 */
using System;
using System.Collections.Generic;

using Ox.Sys.JalsaLio.Contracts;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;

namespace Ox.Sys.JalsaLio.WSDictionnay
{
    internal sealed class FindMelneLinInfosByOxGroupId : PRISATROAbstractPredicate<IMelneLinInfos, int>
    {
        #region TDAbstractPredicate<IMelneLinInfos,string> Membres

        protected override bool FctPredicate(IMelneLinInfos val)
        {
            return this.Value.Equals(val.OxGroupeId);
        }


        #endregion

        public FindMelneLinInfosByOxGroupId(int value, IEnumerable<IMelneLinInfos> wsInfos)
            :base(value, wsInfos)
        {
        
        }
    }
}
