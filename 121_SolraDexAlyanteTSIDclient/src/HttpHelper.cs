using System;
using System.Security.Cryptography;

using System.ServiceModel;
using System.ServiceModel.Channels;
using System.ServiceModel.Description;

namespace SolraDex.Alyante.TSIDclient
{
   class HttpHelper
   {
      public static EndpointAddress CreateHttpEndpoint(string serveraddress)
      {
         System.Uri uri = new System.Uri(serveraddress);
         System.ServiceModel.EndpointAddress ep = new EndpointAddress(uri);
         return ep;
      }


      public static BasicHttpsBinding CreateHttpsBinding()
      {
         int iMaxStringContentLength = 10485760;
         BasicHttpsBinding basicBinding = new BasicHttpsBinding();
         basicBinding.ReaderQuotas.MaxArrayLength = iMaxStringContentLength;
         basicBinding.MaxReceivedMessageSize = iMaxStringContentLength;
         basicBinding.MaxBufferSize = iMaxStringContentLength;
         basicBinding.SendTimeout = new TimeSpan(0, 5, 0);
         basicBinding.ReceiveTimeout = new TimeSpan(0, 5, 0);
         return basicBinding;
      }
   }
}
