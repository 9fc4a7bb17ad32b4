// Hand-written WCF message types of the AuthApi service (the generated proxy code was missing):
// the XmlSerializer-format messages of AuthApiPortType_v1, its fault detail and the event args of its
// async calls. Elements are in the service schema namespace.
using System;
using System.ComponentModel;
using System.ServiceModel;
using System.Xml.Serialization;

namespace CyroMex.AuthApi
{
    [XmlType(Namespace = "http://schema.auth.hub.example/v1")]
    internal class AuthenticationException
    {
        public string message;
    }

    [MessageContract(WrapperName = "getNonce", WrapperNamespace = "http://schema.auth.hub.example/v1", IsWrapped = true)]
    internal class getNonce
    {
        [MessageBodyMember(Namespace = "http://schema.auth.hub.example/v1", Order = 0)]
        public string id;
    }

    [MessageContract(WrapperName = "getNonceResponse", WrapperNamespace = "http://schema.auth.hub.example/v1", IsWrapped = true)]
    internal class getNonceResponse
    {
        [MessageBodyMember(Namespace = "http://schema.auth.hub.example/v1", Order = 0)]
        public string nonce;
    }

    [MessageContract(WrapperName = "verifyDigest", WrapperNamespace = "http://schema.auth.hub.example/v1", IsWrapped = true)]
    internal class verifyDigest
    {
        [MessageBodyMember(Namespace = "http://schema.auth.hub.example/v1", Order = 0)]
        public string id;

        [MessageBodyMember(Namespace = "http://schema.auth.hub.example/v1", Order = 1)]
        public string digest;
    }

    [MessageContract(WrapperName = "verifyDigestResponse", WrapperNamespace = "http://schema.auth.hub.example/v1", IsWrapped = true)]
    internal class verifyDigestResponse
    {
        [MessageBodyMember(Namespace = "http://schema.auth.hub.example/v1", Order = 0)]
        public string token;
    }

    [MessageContract(WrapperName = "verifyToken", WrapperNamespace = "http://schema.auth.hub.example/v1", IsWrapped = true)]
    internal class verifyToken
    {
        [MessageBodyMember(Namespace = "http://schema.auth.hub.example/v1", Order = 0)]
        public string id;

        [MessageBodyMember(Namespace = "http://schema.auth.hub.example/v1", Order = 1)]
        public string token;
    }

    [MessageContract(WrapperName = "verifyTokenResponse", WrapperNamespace = "http://schema.auth.hub.example/v1", IsWrapped = true)]
    internal class verifyTokenResponse
    {
    }

    [MessageContract(WrapperName = "health", WrapperNamespace = "http://schema.auth.hub.example/v1", IsWrapped = true)]
    internal class health
    {
    }

    [MessageContract(WrapperName = "healthResponse", WrapperNamespace = "http://schema.auth.hub.example/v1", IsWrapped = true)]
    internal class healthResponse
    {
        [MessageBodyMember(Namespace = "http://schema.auth.hub.example/v1", Order = 0)]
        public string health_response;
    }

    internal class getNonceCompletedEventArgs : AsyncCompletedEventArgs
    {
        private readonly object[] results;

        public getNonceCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public string Result
        {
            get { RaiseExceptionIfNecessary(); return (string)results[0]; }
        }
    }

    internal class verifyDigestCompletedEventArgs : AsyncCompletedEventArgs
    {
        private readonly object[] results;

        public verifyDigestCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public string Result
        {
            get { RaiseExceptionIfNecessary(); return (string)results[0]; }
        }
    }

    internal class healthCompletedEventArgs : AsyncCompletedEventArgs
    {
        private readonly object[] results;

        public healthCompletedEventArgs(object[] results, Exception exception, bool cancelled, object userState)
            : base(exception, cancelled, userState)
        {
            this.results = results;
        }

        public string Result
        {
            get { RaiseExceptionIfNecessary(); return (string)results[0]; }
        }
    }
}
