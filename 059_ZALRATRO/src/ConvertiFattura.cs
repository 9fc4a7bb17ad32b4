/*
 * Holds the request body for the conversion call, serialized as JSON with one xml field.
 */
using System;
using System.Runtime.Serialization.Json;
using System.Security.Policy;
using RestSharp;
using RestSharp.Serializers;
using Newtonsoft.Json;
    
public class ConvertiFattura
{
    public String xml {get;set;}
}
