// Stand-in (not the product's service) of the enterprise bus TsInterface service that 121_SolraDexAlyanteTSIDclient
// sends its messages to, for its tests (Soap.Tests) and its example, hosted on 127.0.0.1. The messages are AES-encrypted
// with the product's key, which the sources carry only as a placeholder: the stand-in cannot read them, so it counts
// each call and refuses it.
using System;
using System.ServiceModel;
using System.Threading.Tasks;
using SolraDex.Alyante.TSIDclient.TSSProdEnterpriseBusRef;

namespace LocalServices
{
    [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single, IncludeExceptionDetailInFaults = true)]
    public class TsBusService : ITsInterface
    {
        public int Calls;

        public string SendMessage(string headMessage, string bodyMessage, string MAC)
        {
            Calls++;
            throw new FaultException("the message cannot be decrypted here");
        }

        public Task<string> SendMessageAsync(string headMessage, string bodyMessage, string MAC) => throw new NotSupportedException();
    }
}
