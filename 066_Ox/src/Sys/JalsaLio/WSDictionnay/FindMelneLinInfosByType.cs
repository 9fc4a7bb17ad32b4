/*
 * Predicate matching service infos whose TypeOfContract equals the given type; Equals is called on
 * each info's type, so a null target matches nothing while an info with a null contract type
 * throws.
 */
using System;
using System.Collections.Generic;

using Ox.Sys.JalsaLio.Contracts;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;

namespace Ox.Sys.JalsaLio.WSDictionnay
{
    internal sealed class FindMelneLinInfosByType : PRISATROAbstractPredicate<IMelneLinInfos, Type>
    {
        #region TDAbstractPredicate<IMelneLinInfos,int> Membres

        protected override bool FctPredicate(IMelneLinInfos val)
        {
            return val.TypeOfContract.Equals(this.Value);
        }


        #endregion

        public FindMelneLinInfosByType(Type value, IEnumerable<IMelneLinInfos> wsInfos)
            :base(value, wsInfos)
        {
        
        }
    }
}
