using System;
using System.Collections.Generic;
using System.ServiceModel;
using BRANOVIK;
using BRANOVIK.ServizioFEPassiva;
using BRANOVIK.UserAuthentication;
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

    /// <summary>The client with its Knos parameters given by the test (they come from SQL Server in the program).</summary>
    public class BranovikWithParameters : CLSBRANOVIK
    {
        private readonly string url;
        private readonly string password;
        public readonly List<string> Errors = new List<string>();

        public BranovikWithParameters(string url, string password)
        {
            this.url = url;
            this.password = password;
            ErroreFEPA += (message, code) => Errors.Add(code + " " + message);
            ConnectionStringNET = "Data Source=127.0.0.1,1;Initial Catalog=ALYANTE";
        }

        protected override void CaricaParametri()
        {
            Url = url;
            UserName = "utente";
            Password = password;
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

    public class BranovikTests : IClassFixture<PassivaFixture>
    {
        private readonly PassivaFixture passiva;

        public BranovikTests(PassivaFixture passiva)
        {
            this.passiva = passiva;
        }

        [Fact]
        public void LoginSendsTheStoredCredentials()
        {
            BranovikWithParameters client = new BranovikWithParameters(passiva.Url, "secret");
            Assert.True(client.Login());
            Assert.Contains("BasicAuthentication utente", passiva.Services.Calls);
            Assert.Empty(client.Errors);
        }

        [Fact]
        public void WrongPasswordRaisesErroreFEPA()
        {
            BranovikWithParameters client = new BranovikWithParameters(passiva.Url, "wrong");
            Assert.False(client.Login());
            Assert.Single(client.Errors);
            Assert.StartsWith("1 Errore autenticazione", client.Errors[0]);
        }

        [Fact]
        public void GetListReadsInvoicesAndBatchesOfTheState()
        {
            BranovikWithParameters client = new BranovikWithParameters(passiva.Url, "secret");
            CLSIE_COLLECTIONS list = client.GetList(2, 4601);
            Assert.Empty(client.Errors);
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
            BranovikWithParameters client = new BranovikWithParameters(passiva.Url, "secret");
            Assert.Equal(3, client.GetPageCount(4602));
            Assert.Equal(1, passiva.Services.LastSearch.PageNumber);
            Assert.Equal(4602, passiva.Services.LastSearch.SearchExpression.SearchClause.Args[1].ArgValue);
        }
    }
}
