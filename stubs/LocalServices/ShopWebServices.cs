// Stand-in (not the product's service) of the e-commerce web services that 066_Ox's proxy and 046_FWBOMELNELIN call,
// for their examples: a LocalServer on the address of the PelmeZa.Context setting ("URL=http://127.0.0.1:port/").
// Each form post names its Method. TokenServices signs the application id in with its token, checked against the
// shop's account, and answers the account; every other call must carry that token. OrderGet answers the order whose
// OxID is asked, from the shop's orders (or an error naming it); TaxRateGetList and ShippingTypeGetList answer the
// shop's tables.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Text.RegularExpressions;

namespace LocalServices
{
    public sealed class ShopWebServices : IDisposable
    {
        private readonly LocalServer server;
        public string AppId = "example-app";
        public string Token = "example-token";
        /// <summary>The account as TokenServices gives it: id;site;...;language;country;...;e-mail;currency.</summary>
        public string Account = "12;Sample shop;1;it;IT;false;true;shop@example.com;978";
        /// <summary>The shop's orders by OxID: the XML elements of each order.</summary>
        public readonly Dictionary<int, string> Orders = new Dictionary<int, string>();
        public readonly List<string[]> TaxRates = new List<string[]>();
        public readonly List<string[]> ShippingTypes = new List<string[]>();

        /// <param name="context">The PelmeZa.Context setting, "URL=http://127.0.0.1:port/".</param>
        public ShopWebServices(string context)
        {
            server = new LocalServer(Answer, new Uri(context.Substring(context.IndexOf('=') + 1)).Port);
        }

        private Reply Answer(Recorded r)
        {
            var form = r.Body.Split('&').Select(p => p.Split(new[] { '=' }, 2))
                .ToDictionary(p => WebUtility.UrlDecode(p[0]), p => p.Length > 1 ? WebUtility.UrlDecode(p[1]) : "");
            string method, token, data;
            form.TryGetValue("Method", out method);
            form.TryGetValue("Data", out data);
            if (!form.TryGetValue("Token", out token) || token != Token || (method == "TokenServices" && (!form.ContainsKey("AppId") || form["AppId"] != AppId)))
                return Result(501, "Invalid token for application " + (form.ContainsKey("AppId") ? form["AppId"] : ""), "");
            switch (method)
            {
                case "TokenServices":
                    return Result(200, null, "<Data>" + Account + "</Data>");
                case "OrderGet":
                    int id = int.Parse(Regex.Match(data ?? "", "<OxID>(\\d+)</OxID>").Groups[1].Value);
                    string order;
                    return Orders.TryGetValue(id, out order) ? Result(200, null, "<Data><OxID>" + id + "</OxID>" + order + "</Data>") : Result(500, "Order " + id + " not found", "");
                case "TaxRateGetList":
                    return Result(200, null, "<Data><TaxRateIDs>" + string.Concat(TaxRates.Select(t => "<TaxRateID><Code>" + t[0] + "</Code><Name>" + t[1] + "</Name><Value>" + t[2]
                        + "</Value></TaxRateID>")) + "</TaxRateIDs></Data>");
                case "ShippingTypeGetList":
                    return Result(200, null, "<Data><ShippingTypeIDs>" + string.Concat(ShippingTypes.Select(t => "<ShippingTypeID><OxID>" + t[0] + "</OxID><Name>" + t[1]
                        + "</Name></ShippingTypeID>")) + "</ShippingTypeIDs></Data>");
            }
            return Result(500, "Unknown method " + method, "");
        }

        private static Reply Result(int status, string details, string data)
        {
            return new Reply
            {
                ContentType = "text/xml",
                Body = "<?xml version=\"1.0\" encoding=\"utf-8\"?><ResultService><StatusCode>" + status + "</StatusCode>"
                    + (details == null ? "" : "<ErrorDetails>" + WebUtility.HtmlEncode(details) + "</ErrorDetails>") + data + "</ResultService>"
            };
        }

        public void Dispose()
        {
            server.Dispose();
        }
    }
}
