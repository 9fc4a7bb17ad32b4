using System;
using System.Collections.Generic;
using System.ServiceModel;
using BRANOVIK;
using BRANOVIK.ServizioFEPassiva;
using BRANOVIK.UserAuthentication;
using SolraDex.Alyante.Security;
using Wfo.Tests;
using Xunit;

namespace Knos.Tests
{
    // The Knos FE Passiva services on this machine (WCF, SOAP 1.2 text), written as the server side of the part's contracts.
    [ServiceContract(Namespace = "http://www.solradex.com/FE/Passiva/2015/03", Name = "IUserAuthentication")]
    internal interface IPassivaAuthentication
    {
        [OperationContract(Action = "http://www.solradex.com/FE/Passiva/2015/03/IUserAuthentication/BasicAuthentication",
            ReplyAction = "http://www.solradex.com/FE/Passiva/2015/03/IUserAuthentication/BasicAuthenticationResponse")]
        AuthenticationOutputDC BasicAuthentication([MessageParameter(Name = "BasicAuthentication")] BasicAuthenticationInputDC input);
    }

    [ServiceContract(Namespace = "http://www.solradex.com/FE/Passiva/2015/03", Name = "IServizioFEPassiva")]
    internal interface IPassivaSearch
    {
        [OperationContract(Action = "http://www.solradex.com/FE/Passiva/2015/03/IServizioFEPassiva/SearchFE",
            ReplyAction = "http://www.solradex.com/FE/Passiva/2015/03/IServizioFEPassiva/SearchFEResponse")]
        SearchFEOutputDC SearchFE(BRANOVIK.ServizioFEPassiva.UserIdentityInputDC UserIdentity, [MessageParameter(Name = "SearchFE")] SearchFEInputDC input);
    }

    [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single)]
    internal sealed class PassivaServices : IPassivaAuthentication, IPassivaSearch
    {
        public readonly List<string> Calls = new List<string>();
        public SearchFEInputDC LastSearch;
        public string LastToken;

        public AuthenticationOutputDC BasicAuthentication(BasicAuthenticationInputDC input)
        {
            Calls.Add("BasicAuthentication " + input.UserName);
            if (input.Password != "secret")
                throw new FaultException("Credenziali non valide");
            return new AuthenticationOutputDC { UserIdentity = new UserIdentityDC { Username = input.UserName, SecurityToken = "token-9" } };
        }

        public SearchFEOutputDC SearchFE(BRANOVIK.ServizioFEPassiva.UserIdentityInputDC identity, SearchFEInputDC input)
        {
            LastSearch = input;
            LastToken = identity.SecurityToken;
            InfoFEDC single = new InfoFEDC { IdObject = 11, NumeroFattura = "F-1", IdStatus = 4601, ImportoTotaleDocumento = 122.5m };
            single.FileList = new[] { new BRANOVIK.ServizioFEPassiva.FileInfoDC { FileName = "IT01_1.xml", FileType = BRANOVIK.ServizioFEPassiva.FEFileType.FatturaRicevuta, IdDoc = 1, IdObject = 11 } };
            InfoLottoDC lotto = new InfoLottoDC { IdObject = 20, IdStatus = 4601, ElencoInfoFE = new[] { new InfoFEDC { IdObject = 21, NumeroFattura = "L-1" }, new InfoFEDC { IdObject = 22, NumeroFattura = "L-2" } } };
            return new SearchFEOutputDC { ElencoInfo = new InfoPubblicazioneDC[] { single, lotto }, PageCount = 3, PageNumber = input.PageNumber, PageSize = input.PageSize, RecordCount = 25 };
        }
    }

    public sealed class PassivaFixture : IDisposable
    {
        internal readonly PassivaServices Services = new PassivaServices();
        public readonly string Url = LocalService.FreeBaseAddress();
        private readonly List<LocalService> hosts = new List<LocalService>();

        public PassivaFixture()
        {
            hosts.Add(new LocalService(Services, typeof(IPassivaAuthentication), new CustomHTTPBinding(false), Url, "/knos/wcf/FE/Passiva/UserAuthentication.svc/http/text"));
            hosts.Add(new LocalService(Services, typeof(IPassivaSearch), new CustomHTTPBinding(false), Url, "/knos/wcf/FE/Passiva/ServizioFEPassiva.svc/http/text"));
        }

        public void Dispose()
        {
            hosts.ForEach(h => h.Dispose());
        }
    }

    /// <summary>
    /// The client as its COM caller sets it up: the company database (the SQL Server stand-in of the tests) gives
    /// the Knos parameters, read when the connection string is set.
    /// </summary>
    public class BranovikTests : IClassFixture<PassivaFixture>, IDisposable
    {
        private readonly PassivaFixture passiva;
        private readonly FakeSqlServer sql = new FakeSqlServer();
        private readonly List<string> errors = new List<string>();

        public BranovikTests(PassivaFixture passiva)
        {
            this.passiva = passiva;
        }

        public void Dispose()
        {
            sql.Dispose();
        }

        /// <summary>The client of the company whose active Knos archive (type 3) has this address and password (stored encrypted).</summary>
        private CLSBRANOVIK Client(string password)
        {
            sql.Answer("FROM HM30_PARGEN", new object[] { "HM30_URL", "HM30_USRKNOS", "HM30_PWDKNOS" },
                new object[] { passiva.Url, "utente", new PasswordStorage().XOREncrypt(password) + "   " });
            CLSBRANOVIK client = new CLSBRANOVIK();
            client.ErroreFEPA += (message, code) => errors.Add(code + " " + message);
            client.ConnectionStringNET = sql.ConnectionString;
            return client;
        }

        [Fact]
        public void LoginSendsTheStoredCredentials()
        {
            CLSBRANOVIK client = Client("secret");
            Assert.True(client.Login());
            Assert.Contains("BasicAuthentication utente", passiva.Services.Calls);
            Assert.Empty(errors);
            Assert.Single(sql.Executed("WHERE HM30_TIPOARCH = 3 AND HM30_ATTIVO = 1"));
        }

        [Fact]
        public void WrongPasswordRaisesErroreFEPA()
        {
            CLSBRANOVIK client = Client("wrong");
            Assert.False(client.Login());
            Assert.Single(errors);
            Assert.StartsWith("1 Errore autenticazione", errors[0]);
        }

        [Fact]
        public void GetListReadsInvoicesAndBatchesOfTheState()
        {
            CLSBRANOVIK client = Client("secret");
            CLSIE_COLLECTIONS list = client.GetList(2, 4601);
            Assert.Empty(errors);
            Assert.Equal("token-9", passiva.Services.LastToken);
            Assert.Equal(2, passiva.Services.LastSearch.PageNumber);
            Assert.Equal(4601, passiva.Services.LastSearch.SearchExpression.SearchClause.Args[1].ArgValue);
            Assert.Equal(2, list.RecordCount());
            CLSIE_FATTURA fattura = (CLSIE_FATTURA)list[0];
            Assert.Equal("F-1", fattura.NumeroFattura);
            Assert.Equal("122.5", fattura.ImportoTotaleDocumento);
            Assert.Equal("IT01_1.xml", ((CLSIE_FILEINFO)fattura.FilesInfo[0]).FileName);
            CLSIE_LOTTO lotto = (CLSIE_LOTTO)list[1];
            Assert.Equal(20, lotto.IdObject);
            Assert.Equal(2, lotto.Fatture.RecordCount());
        }

        [Fact]
        public void GetPageCountReadsThePagesOfTheState()
        {
            CLSBRANOVIK client = Client("secret");
            Assert.Equal(3, client.GetPageCount(4602));
            Assert.Equal(1, passiva.Services.LastSearch.PageNumber);
            Assert.Equal(4602, passiva.Services.LastSearch.SearchExpression.SearchClause.Args[1].ArgValue);
        }
    }
}
