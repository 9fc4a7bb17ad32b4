// Written from the callers in this part (the original file is missing): the parameter
// description of a web method whatever its entity type; the table of web methods (InnerURLServices)
// hands each WebPropertyInfos<T> on under this type.
using Ox.Sys.JalsaLio;

namespace Ox.ProxyApplicationServices.Configuration
{
    internal interface WebPropertyInfos : IServicePropertyInfos
    {
    }
}
