/*
 * Specializes the generic predicate-delegate base for FileInfo values, passing the file sequence
 * and the predicate straight to the base constructor.
 */
#region UsingDirectives
using System;
using System.Collections.Generic;
using Ox.Framework.Sys.PRISATROCollection.PRISATROGeneric;
#endregion UsingDirectives

namespace Ox.Framework.Sys.ITCIO
{
    [Serializable]
    public sealed class FileInfosPredicateDelegate : PRISATROAbstractPredicateDelegate<System.IO.FileInfo, System.IO.FileInfo>
    {
        public FileInfosPredicateDelegate(IEnumerable<System.IO.FileInfo> values, Predicate<System.IO.FileInfo> fctPredicate)
            : base(values, fctPredicate)
        {
        }
    }
}
