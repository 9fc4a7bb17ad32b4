using System;
using System.Linq;
using JalneTec;
using Newtonsoft.Json.Linq;
using Xunit;

namespace Rest.Tests
{
    public class JalneTecTests
    {
        private const string Companies =
            "{\"subjects_total_number\":1,\"subjects\":[{\"subject_id\":\"S1\",\"subject_type\":\"COMPANY\",\"tax_code\":\"01234567890\","
          + "\"company_info\":{\"business_name\":\"ACME spa\",\"vat_number\":\"01234567890\",\"operational_flag\":true,"
          + "\"economic_activity\":{\"ateco\":{\"code\":\"62.01\",\"description\":\"Software\"}},\"activity_status\":{\"code\":\"A\"},"
          + "\"rea_code\":{\"rea_number\":\"RM-123\"}},\"address\":{\"postal_code\":\"00100\",\"street\":{\"description\":\"Via Roma 1\"},"
          + "\"city\":{\"code\":\"H501\"},\"province\":{\"code\":\"RM\"}}}]}";

        private const string People =
            "{\"subjects_total_number\":1,\"subjects\":[{\"subject_id\":\"P1\",\"subject_type\":\"PERSON\",\"tax_code\":\"RSSMRA80C07H501U\","
          + "\"person_info\":{\"first_name\":\"Mario\",\"last_name\":\"Rossi\",\"birth_date\":\"1980-03-07\"}}]}";

        private const string Profile =
            "{\"dati_anagrafici\":{\"id_soggetto\":5,\"denominazione\":\"ACME spa\",\"partita_iva\":\"01234567890\","
          + "\"indirizzo\":{\"toponimo\":\"Via\",\"denominazione\":\"Roma\",\"cap\":\"00100\"},\"pec\":{\"email\":[\"acme@pec.it\"]}},"
          + "\"dati_attivita\":{\"stato_attivita\":\"ATTIVA\",\"flag_operativa\":true,"
          + "\"ateco_info\":{\"codifica_ateco\":{\"codice_ateco\":\"62.01\",\"ateco\":\"Software\"},\"codifica_nace\":{\"codice\":\"J62\"}}},"
          + "\"dati_economici_dimensionali\":{\"numero_dipendenti\":\"12\"}}";

        private static LocalServer Dramelia()
        {
            var srv = new LocalServer(r =>
            {
                switch (r.Key)
                {
                    case "POST /drameliaApi/v1/entitySearch/advanced":
                        return Reply.Json(JObject.Parse(r.Body)["subject_type"].Values<string>().Contains("PERSON") ? People : Companies);
                    case "GET /drameliaApi/v1/entityProfile/live":
                        return r.Query["id_soggetto"] == "5" ? Reply.Json(Profile)
                            : Reply.Json("{\"status\":404,\"errorCode\":\"NOT_FOUND\",\"errorDescription\":\"subject unknown\"}", 404);
                }
                return Reply.Code(404);
            });
            Environment.SetEnvironmentVariable("JALNETEC_DRAMELIA_URI", srv.BaseUrl + "/drameliaApi/v1");
            Environment.SetEnvironmentVariable("JALNETEC_DRAMELIA_APIKEY", "test-key");
            return srv;
        }

        [Fact]
        public void EntitySearch_PostsTheTextWithTheApiKey_AndMapsCompanies()
        {
            using (var srv = Dramelia())
            {
                var result = new DrameliaServiceCom().EntitySearch("acme", EntitySearchFilterTypeCom.ALL, false);

                Assert.Equal(1, result.CompaniesTotalNumber);
                Assert.Null(result.Peoples);
                var company = result.Companies.Cast<CompanyCom>().Single();
                Assert.Equal("ACME spa", company.dati_anagrafici.denominazione);
                Assert.Equal("Via Roma 1", company.dati_anagrafici.indirizzo.descrizione);
                Assert.Equal("62.01", company.dati_attivita.codice_ateco);
                Assert.Equal("RM-123", company.dati_attivita.codice_rea);
                var req = srv.Single("POST /drameliaApi/v1/entitySearch/advanced");
                Assert.Equal("test-key", req.Headers["apikey"]);
                var body = JObject.Parse(req.Body);
                Assert.Equal("acme", (string)body["search_string"]);
                Assert.Equal(new[] { "INDIVIDUAL_COMPANY", "COMPANY", "FOREIGN" }, body["subject_type"].Values<string>());
            }
        }

        [Fact]
        public void EntitySearch_PeopleOnly_MapsPeopleWithTheBirthDateReformatted()
        {
            using (var srv = Dramelia())
            {
                var result = new DrameliaServiceCom().EntitySearch("rossi", EntitySearchFilterTypeCom.PEOPLE_ONLY, false);

                Assert.Equal(0, result.CompaniesTotalNumber);
                Assert.Equal(1, result.PeopleTotalNumber);
                var person = result.Peoples.Cast<PeopleCom>().Single().dati_anagrafici;
                Assert.Equal("Rossi Mario", person.denominazione);
                Assert.Equal("07-03-1980", person.dt_nascita);
                Assert.Equal("RSSMRA80C07H501U", person.codice_fiscale);
            }
        }

        [Fact]
        public void EntityProfile_SendsKeyAndSubject_AndMapsTheProfile()
        {
            using (var srv = Dramelia())
            {
                var profile = new DrameliaServiceCom().EntityProfile("5");

                Assert.Equal(5, profile.dati_anagrafici.id_soggetto);
                Assert.Equal("00100", profile.dati_anagrafici.indirizzo.cap);
                Assert.Equal(new[] { "acme@pec.it" }, profile.dati_anagrafici.pec.Emails.Cast<string>());
                Assert.Equal("ATTIVA", profile.dati_attivita.stato_attivita);
                Assert.Equal("62.01", profile.dati_attivita.ateco_info.codifica_ateco.codice_ateco);
                Assert.Equal("J62", profile.dati_attivita.ateco_info.codifica_nace.codice);
                Assert.Equal("12", profile.dati_economici_dimensionali.numero_dipendenti);
                Assert.Equal("test-key", srv.Single("GET /drameliaApi/v1/entityProfile/live").Query["apikey"]);
            }
        }

        [Fact]
        public void EntityProfile_ErrorAnswer_ThrowsWithTheServiceStatusAndCode()
        {
            using (var srv = Dramelia())
            {
                var ex = Assert.Throws<InvalidOperationException>(() => new DrameliaServiceCom().EntityProfile("9"));

                Assert.Equal("StatusCode 404: NOT_FOUND - subject unknown.", ex.Message);
            }
        }

        [Fact]
        public void Initialize_RequiresCompanyConnectionAndLanguage()
        {
            var com = new DrameliaServiceCom();

            Assert.True(com.Initialize("IT", "AZ1", "Server=127.0.0.1", "", "user"));
            Assert.False(com.Initialize("IT", "", "Server=127.0.0.1", "", "user"));
        }
    }
}
