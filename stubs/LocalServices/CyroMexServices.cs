// Stand-in (not the product's services) of the privacy hub that 002_CyroMex calls, for its tests (Soap.Tests) and its
// example: the AuthApi (getNonce issues a fresh nonce for the id; verifyDigest checks
// sha256(sha256(lower(id)+lower(password)) + nonce) against that nonce and the account, and issues the token
// "TOKEN-id") and the PrivacyAPI, which serves only a token it issued: the company's categories of registry
// entries (its list: "Clienti" = C01, then those uploaded) and the uploads of categories and of people, which it keeps.
// CategorieEsito and UploadEsito set the outcome it reports ("OK" and "" for a success).
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using System.Text.RegularExpressions;

namespace LocalServices
{
    public sealed class CyroMexServices : IDisposable
    {
        private const string AuthNs = "http://schema.auth.hub.example/v1";
        private const string Dc = "http://schemas.datacontract.org/2004/07/";
        public readonly SoapListener Auth;
        public readonly SoapListener Upload;
        public readonly string User;
        public readonly string Password;
        public string CategorieEsito = "OK";
        public string UploadEsito = "";
        /// <summary>The categories by description and id; uploaded ones are added.</summary>
        public readonly Dictionary<string, string> Categorie = new Dictionary<string, string> { ["Clienti"] = "C01" };
        /// <summary>The fiscal code and the category ids of each person uploaded.</summary>
        public readonly List<string> Anagrafiche = new List<string>();
        private readonly Dictionary<string, string> nonces = new Dictionary<string, string>();
        private readonly HashSet<string> tokens = new HashSet<string>();

        private static string Sha256(string s) =>
            string.Concat(SHA256.Create().ComputeHash(Encoding.ASCII.GetBytes(s)).Select(b => b.ToString("x2")));

        private static string Element(string body, string name) =>
            Regex.Match(body, "<(?:\\w+:)?" + name + "[^>]*>([^<]*)</").Groups[1].Value;

        private static IEnumerable<string> Elements(string body, string name) =>
            Regex.Matches(body, "<(?:\\w+:)?" + name + "[^>]*>([^<]*)</").Cast<Match>().Select(m => m.Groups[1].Value);

        public CyroMexServices(string user, string password)
        {
            User = user;
            Password = password;
            Auth = new SoapListener((action, body) =>
            {
                var id = Element(body, "id");
                if (body.Contains("getNonce"))
                {
                    nonces[id] = Guid.NewGuid().ToString("N");
                    return SoapListener.Envelope($"<getNonceResponse xmlns=\"{AuthNs}\"><nonce>{nonces[id]}</nonce></getNonceResponse>");
                }
                string nonce;
                if (!nonces.TryGetValue(id, out nonce) || !string.Equals(id, User, StringComparison.OrdinalIgnoreCase)
                    || Element(body, "digest") != Sha256(Sha256(id.ToLower() + Password.ToLower()) + nonce))
                    return SoapListener.Fault("authentication failed");
                nonces.Remove(id);
                tokens.Add("TOKEN-" + id);
                return SoapListener.Envelope($"<verifyDigestResponse xmlns=\"{AuthNs}\"><token>TOKEN-{id}</token></verifyDigestResponse>");
            }, "auth");
            Upload = new SoapListener((action, body) =>
            {
                if (!tokens.Contains(Element(body, "securityTokenField")))
                    return SoapListener.Fault("security token non valido");
                if (action.Contains("CategorieAnagraficaGet"))
                    return SoapListener.Envelope("<CategorieAnagraficaGetResponse xmlns=\"http://tempuri.org/\"><CategorieAnagraficaGetResult xmlns:a=\"" + Dc + "\"><a:categoriaField>" +
                        string.Concat(Categorie.Select(c => $"<a:CategoriaAnagraficaType><a:descrizioneField>{c.Key}</a:descrizioneField><a:idCategoriaField>{c.Value}</a:idCategoriaField></a:CategoriaAnagraficaType>")) +
                        $"</a:categoriaField><a:codiceEsitoField>{CategorieEsito}</a:codiceEsitoField><a:messaggioEsitoField>{(CategorieEsito == "OK" ? "" : "token scaduto")}</a:messaggioEsitoField></CategorieAnagraficaGetResult></CategorieAnagraficaGetResponse>");
                var op = action.Contains("AnagraficheUpload") ? "AnagraficheUpload" : "CategorieAnagraficaUpload";
                if (UploadEsito == "")
                {
                    if (op == "AnagraficheUpload")
                        Anagrafiche.Add(Element(body, "codiceFiscaleField") + " " + string.Join(",", Elements(Regex.Match(body, "idCategoriaField.*?idCategoriaField>", RegexOptions.Singleline).Value, "string")));
                    else
                        foreach (string descrizione in Elements(body, "string").Where(d => !Categorie.ContainsKey(d)))
                            Categorie[descrizione] = "C" + (Categorie.Count + 1).ToString("00");
                }
                return SoapListener.Envelope($"<{op}Response xmlns=\"http://tempuri.org/\"><{op}Result xmlns:a=\"{Dc}\"><a:messaggioEsitoField>{UploadEsito}</a:messaggioEsitoField></{op}Result></{op}Response>");
            }, "upload");
        }

        public string ConfigXml =>
            "<?xml version=\"1.0\" encoding=\"utf-8\"?><configuration><system.serviceModel>" +
            "<bindings><basicHttpBinding><binding name=\"plain\" sendTimeout=\"00:00:10\" receiveTimeout=\"00:00:10\" /></basicHttpBinding></bindings><client>" +
            $"<endpoint name=\"PRV_Auth\" address=\"{Auth.Address}\" binding=\"basicHttpBinding\" bindingConfiguration=\"plain\" contract=\"AuthApi.AuthApiPortType_v1\" />" +
            $"<endpoint name=\"PRV_Upload\" address=\"{Upload.Address}\" binding=\"basicHttpBinding\" contract=\"PrivacyAPIsvc.IPrivacyAPI\" />" +
            "</client></system.serviceModel></configuration>";

        public void Dispose()
        {
            Auth.Dispose();
            Upload.Dispose();
        }
    }
}
