// Written from the callers in this part (the original file is missing): the contracts and
// small types of this namespace that the code uses.

using Ox.Sys.JalsaLio.Contracts;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Net;
using System.Reflection;

namespace Ox.Sys.JalsaLio.WSDictionnay
{
    public interface IOxFactorySecurityKeyFilter
    {
    }

    public interface IOxFactoryServiceAccessController
    {
    }

    public interface IOxFactoryWSAssemblyInfos
    {
        IMelneLinAssemblyInfo NewWSAssemblyInfo(Assembly assembly);
    }

    public interface IOxFactoryWSDictonary
    {
        IMelneLinDictonary GetWSDictonary();
    }

    public interface IOxFactoryWSInfos
    {
        IMelneLinInfos[] NewGetWSInfos(IMelneLinAssemblyInfo assemblyInfo);
    }

    public interface IOxFactoryWSMethodInfo
    {
        IOxIdMethodInfo NewGetIdMethodInfo(IMelneLinMethodInfos methodInfos);
        IOxIdMethodInfo[] NewGetIdsMethodInfo(IMelneLinMethodInfos methodInfos);
        IMelneLinVirtualMethodInfos[] NewGetVirtualWSMethods(IMelneLinInfos wsInfo);
        IMelneLinMethodInfos[] NewGetWSMethodInfos(IMelneLinInfos wsInfos);
    }
}
