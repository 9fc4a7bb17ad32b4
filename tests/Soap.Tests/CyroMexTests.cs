using System;
using System.Linq;
using System.Security.Cryptography;
using System.ServiceModel;
using System.Text;
using System.Text.RegularExpressions;
using CyroMex;
using Xunit;

namespace Soap.Tests
{
    /// <summary>
    /// Fake AuthApi (nonce/digest/token) and PrivacyAPI services on 127.0.0.1. The digest is checked the way the
    /// service checks it; the category list has one entry (description "Clienti" → id "C01").
    /// </summary>
    public sealed class FakeCyroMex : IDisposable
    {
        private const string AuthNs = "http://schema.auth.hub.example/v1";
        private const string Dc = "http://schemas.datacontract.org/2004/07/";
        public readonly SoapListener Auth;
        public readonly SoapListener Upload;
        public string Password = "Secret";
        public string CategorieEsito = "OK";
        public string UploadEsito = "";

        private static string Sha256(string s) =>
            string.Concat(SHA256.Create().ComputeHash(Encoding.ASCII.GetBytes(s)).Select(b => b.ToString("x2")));

        private static string Element(string body, string name) =>
            Regex.Match(body, "<(?:\\w+:)?" + name + "[^>]*>([^<]*)</").Groups[1].Value;

        public FakeCyroMex()
        {
            Auth = new SoapListener((action, body) =>
            {
                if (body.Contains("getNonce"))
                    return SoapListener.Envelope($"<getNonceResponse xmlns=\"{AuthNs}\"><nonce>N0NCE</nonce></getNonceResponse>");
                var id = Element(body, "id");
                if (Element(body, "digest") != Sha256(Sha256(id.ToLower() + Password.ToLower()) + "N0NCE"))
                    return SoapListener.Fault("authentication failed");
                return SoapListener.Envelope($"<verifyDigestResponse xmlns=\"{AuthNs}\"><token>TOKEN-{id}</token></verifyDigestResponse>");
            }, "auth");
            Upload = new SoapListener((action, body) =>
            {
                if (action.Contains("CategorieAnagraficaGet"))
                    return SoapListener.Envelope("<CategorieAnagraficaGetResponse xmlns=\"http://tempuri.org/\"><CategorieAnagraficaGetResult xmlns:a=\"" + Dc + "\">" +
                        "<a:categoriaField><a:CategoriaAnagraficaType><a:descrizioneField>Clienti</a:descrizioneField><a:idCategoriaField>C01</a:idCategoriaField></a:CategoriaAnagraficaType></a:categoriaField>" +
                        $"<a:codiceEsitoField>{CategorieEsito}</a:codiceEsitoField><a:messaggioEsitoField>{(CategorieEsito == "OK" ? "" : "token scaduto")}</a:messaggioEsitoField></CategorieAnagraficaGetResult></CategorieAnagraficaGetResponse>");
                var op = action.Contains("AnagraficheUpload") ? "AnagraficheUpload" : "CategorieAnagraficaUpload";
                return SoapListener.Envelope($"<{op}Response xmlns=\"http://tempuri.org/\"><{op}Result xmlns:a=\"{Dc}\"><a:messaggioEsitoField>{UploadEsito}</a:messaggioEsitoField></{op}Result></{op}Response>");
            }, "upload");
        }

        public string ConfigXml =>
            "<?xml version=\"1.0\" encoding=\"utf-8\"?><configuration><system.serviceModel>" +
            "<bindings><basicHttpBinding><binding name=\"plain\" sendTimeout=\"00:00:10\" receiveTimeout=\"00:00:10\" /></basicHttpBinding></bindings><client>" +
            $"<endpoint name=\"PRV_Auth\" address=\"{Auth.Address}\" binding=\"basicHttpBinding\" bindingConfiguration=\"plain\" contract=\"AuthApi.AuthApiPortType_v1\" />" +
            $"<endpoint name=\"PRV_Upload\" address=\"{Upload.Address}\" binding=\"basicHttpBinding\" contract=\"PrivacyAPIsvc.IPrivacyAPI\" />" +
            "</client></system.serviceModel></configuration>";

        public CyroMexUPLOAD Login(string password = "secret")
        {
            var c = new CyroMexUPLOAD();
            c.Autenticazione("Mario", password, "", "APP1", "01234567890", "1.0", ConfigXml);
            return c;
        }

        public void Dispose()
        {
            Auth.Dispose();
            Upload.Dispose();
        }
    }

    public class CyroMexTests
    {
        [Fact]
        public void Autenticazione_DigestLoginThenCompanyCategories()
        {
            using (var f = new FakeCyroMex())
            {
                var c = new CyroMexUPLOAD();
                Assert.True(c.Autenticazione("Mario", "SECRET", "", "APP1", "01234567890", "1.0", f.ConfigXml));
                Assert.Equal("TOKEN-Mario", c.GetSecurityToken());
                Assert.Equal("", c.GetErrorMessage());
                var get = f.Upload.LastRequest;
                Assert.Contains("TOKEN-Mario</", get);
                Assert.Contains("01234567890</", get);
                Assert.Contains("APP1</", get);
            }
        }

        [Fact]
        public void Autenticazione_WrongPasswordFaultIsThrown()
        {
            using (var f = new FakeCyroMex())
            {
                var ex = Assert.ThrowsAny<FaultException>(() => f.Login("wrong"));
                Assert.Contains("authentication failed", ex.Message);
                Assert.Empty(f.Upload.Requests);
            }
        }

        [Fact]
        public void Autenticazione_ErrorOutcomeOfCategoriesFails()
        {
            using (var f = new FakeCyroMex { CategorieEsito = "Error" })
            {
                var c = new CyroMexUPLOAD();
                Assert.False(c.Autenticazione("Mario", "secret", "", "APP1", "01234567890", "1.0", f.ConfigXml));
                Assert.Equal("Error\r\ntoken scaduto, Categorie Error", c.GetErrorMessage());
                Assert.False(c.AddCategoriaLista("X"));
                Assert.Equal("La lista delle categorie aziendali è vuota", c.GetErrorMessage());
            }
        }

        [Fact]
        public void Calls_BeforeAutenticazione_AreRefused()
        {
            var c = new CyroMexUPLOAD();
            Assert.False(c.AddCategoriaLista("X"));
            Assert.Equal("Security token non specificato", c.GetErrorMessage());
            Assert.False(c.UploadAnagrafica());
        }

        [Fact]
        public void UploadListaCategorie_SendsCollectedCategoriesOnce()
        {
            using (var f = new FakeCyroMex())
            {
                var c = f.Login();
                Assert.False(c.UploadListaCategorie());
                Assert.Equal("Lista categorie non specificata", c.GetErrorMessage());
                Assert.False(c.AddCategoriaLista(""));
                Assert.True(c.AddCategoriaLista("Fornitori"));
                Assert.True(c.AddCategoriaLista("Dipendenti"));
                Assert.True(c.UploadListaCategorie());
                Assert.Contains("CategorieAnagraficaUpload", f.Upload.Actions.Last());
                Assert.Matches("Fornitori</\\w+:string><\\w+:string[^>]*>Dipendenti<", f.Upload.LastRequest);
                Assert.False(c.UploadListaCategorie());
            }
        }

        [Fact]
        public void UploadAnagrafica_SendsRecordWithCategoryIdAndBirthDate()
        {
            using (var f = new FakeCyroMex())
            {
                var c = f.Login();
                Assert.True(c.AddAnagrafica("Mario", "Rossi", "RSSMRA85T31H501X", "Roma", "RM", "19851231", "00100", "Via Roma", "Roma", "RM", "m@r.it", "333"));
                Assert.True(c.AddCategoriaAnagrafica("Clienti"));
                Assert.True(c.AddCategoriaAnagrafica("Sconosciuta"));
                Assert.Equal("Categoria [Sconosciuta] non presente nella lista", c.GetErrorMessage());
                Assert.True(c.UploadAnagrafica());
                var body = f.Upload.LastRequest;
                Assert.Contains("AnagraficheUpload", f.Upload.Actions.Last());
                Assert.Contains("RSSMRA85T31H501X<", body);
                Assert.Contains("1985-12-31T00:00:00", body);
                Assert.Matches("idCategoriaField[^>]*><\\w+:string>C01</", body);
                // The record is cleared after a successful upload.
                Assert.False(c.UploadAnagrafica());
                Assert.Equal("Codice fiscale non specificato", c.GetErrorMessage());
            }
        }

        [Fact]
        public void UploadAnagrafica_OutcomeMessageMeansFailure()
        {
            using (var f = new FakeCyroMex { UploadEsito = "codice fiscale errato" })
            {
                var c = f.Login();
                c.AddAnagrafica("A", "B", "CF", "", "", "", "", "", "", "", "", "");
                Assert.False(c.UploadAnagrafica());
                Assert.Equal("Lista categorie non specificata per l'anagrafica", c.GetErrorMessage());
                c.AddCategoriaAnagrafica("Clienti");
                Assert.False(c.UploadAnagrafica());
                Assert.Equal("codice fiscale errato", c.GetErrorMessage());
            }
        }
    }
}
