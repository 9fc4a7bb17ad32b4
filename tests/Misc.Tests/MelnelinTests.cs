using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Text;
using System.Web;
using FWBO_MELNELIN;
using Ox.CommonApplicationServices;
using Ox.CommonApplicationServices.Contracts;
using Ox.Framework.Sys.Config;
using Ox.Framework.Sys.Utils;
using SolraDex.Alyante.Security;
using Wfo.Tests;
using Xunit;

namespace Misc.Tests
{
    /// <summary>
    /// The e-commerce web services on this machine (an HttpListener on 127.0.0.1): each posted method
    /// is answered with the XML the test sets for it; the forms posted are kept by method.
    /// </summary>
    public sealed class ShopServices : IDisposable, IWrapperConfigManager
    {
        public readonly FakeHttpServer Server = new FakeHttpServer();
        public readonly Dictionary<string, string> Replies = new Dictionary<string, string>();
        public readonly Dictionary<string, NameValueCollection> Forms = new Dictionary<string, NameValueCollection>();
        public readonly List<string> Calls = new List<string>();

        public ShopServices()
        {
            Server.Handler = request =>
            {
                NameValueCollection form = HttpUtility.ParseQueryString(request.Body, Encoding.UTF8);
                string method = form["Method"] ?? "";
                lock (Calls)
                {
                    Calls.Add(request.PathAndQuery + " " + method);
                    Forms[method] = form;
                }
                string reply;
                return new FakeHttpServer.Reply(200, Replies.TryGetValue(method, out reply) ? reply : Result(500, "Unknown method " + method, null));
            };
            Replies["TokenServices"] = Result(200, null, "<Data>12;Shop;1;it;IT;false;true;shop@example.com;978</Data>");
            ConfigurationUtils.InitConfigManager(this);
        }

        public static string Result(int status, string details, string dataXml)
        {
            return "<?xml version=\"1.0\" encoding=\"utf-8\"?><ResultService><StatusCode>" + status + "</StatusCode>"
                + (details == null ? "" : "<ErrorDetails>" + details + "</ErrorDetails>") + (dataXml ?? "") + "</ResultService>";
        }

        public object GetApplicationSection(string sectionName) { return null; }

        public string GetAppSetting(string key)
        {
            return key == "PelmeZa.Context" ? "URL=" + Server.BaseAddress : null;
        }

        public void Dispose() { Server.Dispose(); }
    }

    [CollectionDefinition("Shop")]
    public class ShopCollection : ICollectionFixture<ShopServices> { }

    /// <summary>
    /// The class as its COM callers set it up (the token stored encrypted), reading and writing the company's
    /// database through the SQL Server stand-in of the tests.
    /// </summary>
    [Collection("Shop")]
    public class MelnelinTests : IDisposable
    {
        private readonly ShopServices shop;
        private readonly FakeSqlServer sql = new FakeSqlServer();

        public MelnelinTests(ShopServices shop)
        {
            this.shop = shop;
        }

        public void Dispose()
        {
            sql.Dispose();
        }

        private CLSFW_MELNELIN Melnelin()
        {
            return new CLSFW_MELNELIN { appID = "app-1", token = new PasswordStorage().XOREncrypt("token-1"), ConnectionString = sql.ConnectionString };
        }

        private void ItemInTheDatabase()
        {
            sql.Answer("MG87_DESCART", new object[] { "MG87_DESCART", "MG87_DESCARTEST" }, new object[] { "Scarpa rossa  ", "Scarpa in pelle" });
        }

        [Fact]
        public void TestAuthenticationSignsInWithTheDecryptedToken()
        {
            CLSFW_MELNELIN melnelin = Melnelin();
            Assert.True(melnelin.TestAuthentication(1));
            Assert.Equal(200, melnelin.StatusCode);
            Assert.Equal("token-1", shop.Forms["TokenServices"]["Token"]);
            Assert.Equal("app-1", shop.Forms["TokenServices"]["AppId"]);
        }

        [Fact]
        public void RefusedTokenIsReportedAndNothingElseIsCalled()
        {
            CLSFW_MELNELIN melnelin = Melnelin();
            string granted = shop.Replies["TokenServices"];
            shop.Replies["TokenServices"] = ShopServices.Result(501, "Invalid token", null);
            try
            {
                Assert.False(melnelin.TestAuthentication(1));
                Assert.Equal(501, melnelin.StatusCode);
                Assert.Equal("Invalid token", melnelin.ErrorDetails);
                shop.Forms.Remove("TaxRateGetList");
                Assert.Equal(0, melnelin.TaxRateGetList(1).countRows());
                Assert.False(shop.Forms.ContainsKey("TaxRateGetList"));
            }
            finally
            {
                shop.Replies["TokenServices"] = granted;
            }
        }

        [Fact]
        public void TaxRateGetListFillsTheComList()
        {
            shop.Replies["TaxRateGetList"] = ShopServices.Result(200, null,
                "<Data><TaxRateIDs><TaxRateID><Code>22</Code><Name>IVA 22%</Name><Value>22</Value></TaxRateID>"
                + "<TaxRateID><Code>4</Code><Name>IVA 4%</Name></TaxRateID></TaxRateIDs></Data>");
            CLSFW_ITaxRateListEntity list = Melnelin().TaxRateGetList(1);
            Assert.Equal(2, list.countRows());
            Assert.Equal(22, list.GetValue(0).Code);
            Assert.Equal("IVA 22%", list.GetValue(0).Name);
            Assert.Equal(22.0, list.GetValue(0).Value);
            Assert.Equal(0.0, list.GetValue(1).Value);
        }

        [Fact]
        public void ShippingTypeGetListFillsTheComList()
        {
            shop.Replies["ShippingTypeGetList"] = ShopServices.Result(200, null,
                "<Data><ShippingTypeIDs><ShippingTypeID><OxID>3</OxID><Name>Corriere</Name></ShippingTypeID></ShippingTypeIDs></Data>");
            CLSFW_IShippingTypeListEntity list = Melnelin().ShippingTypeGetList(1);
            Assert.Equal(1, list.countRows());
            Assert.Equal(3, list.GetValue(0).Code);
            Assert.Equal("Corriere", list.GetValue(0).Name);
        }

        [Fact]
        public void UserImportSendsTheCustomerAndReturnsItsId()
        {
            shop.Replies["UserImport"] = ShopServices.Result(200, null, "<Data>77</Data>");
            sql.Answer("FROM CG16_ANAGGEN", new object[] { "CG16_RAGSOANAG", "CG16_NOME", "CG16_COGNOME", "CG16_INDIRIZZO", "CG16_CAP", "CG16_CITTA", "CG16_PROV", "CG16_TEL1NUM", "CG16_PARTIVA", "CG16_CODFISCALE" },
                new object[] { "Rossi srl", "Mario", "Rossi", "Via Roma 1", "00100", "Roma", "RM", "06123456", "01234567890", null });
            CLSFW_MELNELIN melnelin = Melnelin();
            Assert.Equal(77, melnelin.UserImport("mario@example.com", 1));
            Assert.Equal(200, melnelin.StatusCode);
            FakeSqlServer.Statement read = Assert.Single(sql.Executed("FROM CG16_ANAGGEN"));
            Assert.Equal("mario@example.com", read["login"]);
            Assert.Equal(1, read["ditta"]);
            string data = shop.Forms["UserImport"]["Data"];
            Assert.Contains("mario@example.com", data);
            Assert.Contains("Rossi srl", data);
            Assert.Contains("Roma", data);
        }

        [Fact]
        public void ProductImportSendsTheItemAndReturnsItsId()
        {
            shop.Replies["ProductImport"] = ShopServices.Result(200, null, "<Data>501</Data>");
            ItemInTheDatabase();
            CLSFW_MELNELIN melnelin = Melnelin();
            Assert.Equal(501, melnelin.ProductImport("ART01", "ROSSO", 1));
            Assert.Equal("ROSSO", Assert.Single(sql.Executed("MG87_ARTDESC"))["opzione"]);
            Assert.Contains("ART01", shop.Forms["ProductImport"]["Data"]);
            Assert.Contains(">Scarpa rossa<", shop.Forms["ProductImport"]["Data"]);
            Assert.Contains("Scarpa in pelle", shop.Forms["ProductImport"]["Data"]);
            Assert.Contains("/ProductServices.aspx", LastCall("ProductImport"));
        }

        [Fact]
        public void ProductCharacteristicsUpdateSendsTheCharacteristics()
        {
            shop.Replies["ProductCharacteristicsUpdate"] = ShopServices.Result(200, null, "<Data>1</Data>");
            sql.Answer("MG66_FAM_MG53", new object[] { "MG66_FAM_MG53", "MG66_SFAM_MG54", "MG66_GRUPPO_MG55", "MG66_SGRUPPO_MG56", "MG66_MARCA_MG64" },
                new object[] { "CALZ", "", null, null, "ACME" });
            CLSFW_MELNELIN melnelin = Melnelin();
            melnelin.ProductCharacteristicsUpdate("ART01", "", 1);
            Assert.Equal(200, melnelin.StatusCode);
            Assert.Equal("", melnelin.ErrorDetails);
            string data = shop.Forms["ProductCharacteristicsUpdate"]["Data"];
            Assert.Contains("ACME", data);
            Assert.Contains("CALZ", data);
            Assert.DoesNotContain("Sottofamiglia", data);
        }

        [Fact]
        public void ProductUpdateQuantityInStockSendsTheStock()
        {
            shop.Replies["ProductUpdateQuantityInStock"] = ShopServices.Result(200, null, "<Data>1</Data>");
            sql.Answer("SUM(MG7I_QGIACEFF)", new object[] { ":Decimal" }, new object[] { 37.5m });
            CLSFW_MELNELIN melnelin = Melnelin();
            melnelin.ProductUpdateQuantityInStock("ART01", "", 1);
            Assert.Equal(200, melnelin.StatusCode);
            FakeSqlServer.Statement read = Assert.Single(sql.Executed("SUM(MG7I_QGIACEFF)"));
            Assert.Equal("ART01", read["codicearticolo"]);
            Assert.Equal(DateTime.Today.Year, read["anno"]);
            string data = shop.Forms["ProductUpdateQuantityInStock"]["Data"];
            Assert.Contains("ART01", data);
            Assert.Contains(">37<", data);
        }

        [Fact]
        public void OrderGetMoreDetailsWritesOneRowPerOrderLine()
        {
            shop.Replies["OrderGetList"] = ShopServices.Result(200, null, "<Data><OrderIDs><OrderID><OxID>1</OxID></OrderID><OrderID><OxID>2</OxID></OrderID></OrderIDs></Data>");
            shop.Replies["OrderGetMoreDetails"] = ShopServices.Result(200, null,
                "<Data><OxID>1</OxID><UserEmail>mario@example.com</UserEmail><BillingCity>Roma</BillingCity><VATIncluded>true</VATIncluded>"
                + "<OrderItems><Item><ItemSKUOriginal>ART01</ItemSKUOriginal><Quantity>2</Quantity></Item>"
                + "<Item><ItemSKUOriginal>ART02</ItemSKUOriginal><Quantity>1</Quantity></Item></OrderItems></Data>");
                        sql.Answer("FROM GM54_DECORDINI", new object[] { ":Int32" }, new object[] { 0 });
            CLSFW_MELNELIN melnelin = Melnelin();
            melnelin.DateRif = "01/02/2024";
            melnelin.OrderGetMoreDetails(5);

            Assert.True(200 == melnelin.StatusCode, melnelin.ErrorDetails);
            Assert.Contains("2024-02-01", shop.Forms["OrderGetList"]["Data"]);
            FakeSqlServer.Statement held = Assert.Single(sql.Executed("FROM GM54_DECORDINI"));
            Assert.Equal(1, held["oxid"]);
            FakeSqlServer.Statement[] written = sql.Executed("INSERT INTO GM54_DECORDINI");
            Assert.Equal(4, written.Length);
            FakeSqlServer.Statement first = written[0];
            Assert.Equal(5, first["GM54_DITTA_CG18"]);
            Assert.Equal(1, first["GM54_OROXID"]);
            Assert.Equal("mario@example.com", first["GM54_USEMAIL"]);
            Assert.Equal("Roma", first["GM54_BICITY"]);
            Assert.Equal((byte)1, first["GM54_ORVATINCLUDED"]);
            Assert.Equal("ART01", first["GM54_ITORIGINALCODE"]);
            Assert.Equal(2, first["GM54_ITQUANTITY"]);
            Assert.Equal("ART02", written[1]["GM54_ITORIGINALCODE"]);
        }

        [Fact]
        public void ServiceErrorComesBackInStatusCodeAndErrorDetails()
        {
            shop.Replies["ProductImport"] = ShopServices.Result(502, "Item refused", null);
            ItemInTheDatabase();
            CLSFW_MELNELIN melnelin = Melnelin();
            Assert.Equal(0, melnelin.ProductImport("ART01", "", 1));
            Assert.Equal(502, melnelin.StatusCode);
            Assert.Equal("Item refused", melnelin.ErrorDetails);
        }

        [Fact]
        public void UnreachableDatabaseIsReportedAndNothingIsSent()
        {
            CLSFW_MELNELIN melnelin = new CLSFW_MELNELIN
            {
                appID = "app-1",
                token = "token-1",
                ConnectionString = "Data Source=127.0.0.1,1;Initial Catalog=ALYANTE;User ID=sa;Password=x;Connect Timeout=3"
            };
            shop.Forms.Remove("UserImport");
            Assert.Equal(0, melnelin.UserImport("mario@example.com", 1));
            Assert.Equal(500, melnelin.StatusCode);
            Assert.False(String.IsNullOrEmpty(melnelin.ErrorDetails));
            Assert.False(shop.Forms.ContainsKey("UserImport"));
        }

        private string LastCall(string method)
        {
            lock (shop.Calls)
                return shop.Calls.FindLast(c => c.EndsWith(" " + method));
        }
    }
}
