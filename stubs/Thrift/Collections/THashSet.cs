// Stand-in for the old synchronous Thrift runtime (not served): the set type that generated code
// takes from Thrift.Collections for Thrift "set" fields.
using System.Collections.Generic;

namespace Thrift.Collections
{
    public class THashSet<T> : HashSet<T>
    {
    }
}
