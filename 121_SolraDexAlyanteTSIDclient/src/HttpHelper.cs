/*
 * Builds WCF client endpoints and bindings for the bus. An address string becomes an
 * EndpointAddress, and CreateBinding picks an HTTPS binding or a plain BasicHttpBinding from its
 * scheme, both with the same size limits and five-minute send and receive timeouts.
 */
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
         // Uri throws UriFormatException for a relative or malformed address, so bad input fails
         // here before any binding is built.
         System.Uri uri = new System.Uri(serveraddress);
         return new EndpointAddress(uri);
      }


      /// <summary>
      /// The HTTPS binding for an https address; for a plain http address (a bus on this machine)
      /// the same limits over BasicHttpBinding.
      /// </summary>
      public static Binding CreateBinding(EndpointAddress endpoint)
      {
         if (endpoint.Uri.Scheme == Uri.UriSchemeHttps)
            return CreateHttpsBinding();
         // 10485760 bytes is 10 MiB; it caps array length, received message size and buffer size
         // alike, so a larger response is rejected rather than read.
         int iMaxStringContentLength = 10485760;
         BasicHttpBinding basicBinding = new BasicHttpBinding();
         basicBinding.ReaderQuotas.MaxArrayLength = iMaxStringContentLength;
         basicBinding.MaxReceivedMessageSize = iMaxStringContentLength;
         basicBinding.MaxBufferSize = iMaxStringContentLength;
         basicBinding.SendTimeout = new TimeSpan(0, 5, 0);
         basicBinding.ReceiveTimeout = new TimeSpan(0, 5, 0);
         return basicBinding;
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
