/*
 * Holds the conversion reply, whose xml field is read back from the JSON response.
 */
using System;
using System.Runtime.Serialization.Json;
using System.Security.Policy;
using RestSharp;
using RestSharp.Serializers;
using Newtonsoft.Json;
    
public class ConvertiFatturaResponse
{
    public String xml {get;set;}
}
