using System;
using System.Linq;
using System.ServiceModel;
using CyroMex;
using Xunit;

namespace Soap.Tests
{
    public class CyroMexTests
    {
        private static CyroMexUPLOAD Login(CyroMexServices f, string password = "secret")
        {
            var c = new CyroMexUPLOAD();
            c.Autenticazione("Mario", password, "", "APP1", "01234567890", "1.0", f.ConfigXml);
            return c;
        }

        [Fact]
        public void Autenticazione_DigestLoginThenCompanyCategories()
        {
            using (var f = new CyroMexServices("Mario", "Secret"))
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
            using (var f = new CyroMexServices("Mario", "Secret"))
            {
                var ex = Assert.ThrowsAny<FaultException>(() => Login(f, "wrong"));
                Assert.Contains("authentication failed", ex.Message);
                Assert.Empty(f.Upload.Requests);
            }
        }

        [Fact]
        public void Autenticazione_ErrorOutcomeOfCategoriesFails()
        {
            using (var f = new CyroMexServices("Mario", "Secret") { CategorieEsito = "Error" })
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
            using (var f = new CyroMexServices("Mario", "Secret"))
            {
                var c = Login(f);
                Assert.False(c.UploadListaCategorie());
                Assert.Equal("Lista categorie non specificata", c.GetErrorMessage());
                Assert.False(c.AddCategoriaLista(""));
                Assert.True(c.AddCategoriaLista("Fornitori"));
                Assert.True(c.AddCategoriaLista("Dipendenti"));
                Assert.True(c.UploadListaCategorie());
                Assert.Contains("CategorieAnagraficaUpload", f.Upload.Actions.Last());
                Assert.Matches("Fornitori</\\w+:string><\\w+:string[^>]*>Dipendenti<", f.Upload.LastRequest);
                Assert.False(c.UploadListaCategorie());
                // A new list can be collected and sent after an upload.
                Assert.True(c.AddCategoriaLista("Agenti"));
                Assert.True(c.UploadListaCategorie());
                Assert.Contains("Agenti", f.Categorie.Keys);
            }
        }

        [Fact]
        public void UploadAnagrafica_SendsRecordWithCategoryIdAndBirthDate()
        {
            using (var f = new CyroMexServices("Mario", "Secret"))
            {
                var c = Login(f);
                Assert.True(c.AddAnagrafica("Mario", "Rossi", "RSSMRA85T31H501X", "Roma", "RM", "19851231", "00100", "Via Roma", "Roma", "RM", "m@r.it", "333"));
                Assert.True(c.AddCategoriaAnagrafica("Clienti"));
                Assert.False(c.AddCategoriaAnagrafica("Sconosciuta"));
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
        public void UploadAnagrafica_NonNumericBirthDateFailsAndMissingOneIsNotSent()
        {
            using (var f = new CyroMexServices("Mario", "Secret"))
            {
                var c = Login(f);
                c.AddAnagrafica("A", "B", "CF1", "", "", "1985AB31", "", "", "", "", "", "");
                c.AddCategoriaAnagrafica("Clienti");
                Assert.False(c.UploadAnagrafica());
                Assert.Equal("Data di nascita non valida", c.GetErrorMessage());
                c.AddAnagrafica("A", "B", "CF2", "", "", null, "", "", "", "", "", "");
                c.AddCategoriaAnagrafica("Clienti");
                Assert.True(c.UploadAnagrafica());
                Assert.Contains("0001-01-01T00:00:00", f.Upload.LastRequest);
                Assert.Contains("CF2 C01", f.Anagrafiche);
            }
        }

        [Fact]
        public void UploadAnagrafica_OutcomeMessageMeansFailure()
        {
            using (var f = new CyroMexServices("Mario", "Secret") { UploadEsito = "codice fiscale errato" })
            {
                var c = Login(f);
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
