/*
 * Predicate over method infos that matches the one whose Identifier equals Value. The constructor
 * takes only the sequence and the identifier is set afterwards through SetValue, so one instance
 * can be pointed at another identifier between searches; LockValue returns false for this class.
 */
using System;
using System.Collections.Generic;

using Ox.Sys.JalsaLio.Contracts;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;

namespace Ox.Sys.JalsaLio.WSDictionnay
{
    internal sealed class FindByMelneLinMethodInfosIdentifier : PRISATROAbstractPredicate<IMelneLinMethodInfos, Int32>
    {
        #region TDAbstractPredicate<IMelneLinMethodInfos,string> Membres

        protected override bool FctPredicate(IMelneLinMethodInfos val)
        {
            return val.Identifier == Value; 
        }
        public void SetValue(Int32 Identifier)
        {
            this.Value = Identifier;
        }
        protected override bool LockValue
        {
            get { return false; }
        }


        #endregion

        public FindByMelneLinMethodInfosIdentifier(IEnumerable<IMelneLinMethodInfos> values)
            :base(values)
        {
        
        }
    }
}
