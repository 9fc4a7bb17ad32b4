using System;
using System.Collections.Generic;

using Ox.Sys.JalsaLio.Contracts;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;

namespace Ox.Sys.JalsaLio.WSDictionnay
{
    /// <summary>
    /// Same test as FindMelneLinInfosByType with the operands swapped; Value must not be null.
    /// </summary>
    internal sealed class FindMelneLinInfosByTypeOf : PRISATROAbstractPredicate<IMelneLinInfos, Type>
    {
        #region TDAbstractPredicate<IMelneLinInfos,int> Membres

        protected override bool FctPredicate(IMelneLinInfos val)
        {
            return this.Value.Equals(val.TypeOfContract);
        }


        #endregion

        public FindMelneLinInfosByTypeOf(Type value, IEnumerable<IMelneLinInfos> wsInfos)
            : base(value, wsInfos)
        {

        }
    }
}
