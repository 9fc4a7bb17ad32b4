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

    /// <summary>The class with its SQL Server reads and writes given by the test (SQL Server does not run here).</summary>
    public class MelnelinWithData : CLSFW_MELNELIN
    {
        public readonly List<CLSFW_DuGM54_DECORDINI> Written = new List<CLSFW_DuGM54_DECORDINI>();

        public MelnelinWithData()
        {
            appID = "app-1";
            token = new PasswordStorage().XOREncrypt("token-1");
        }

        protected override IUserEntity ReadUser(string login, int ditta)
        {
            IUserEntity user = EntityFactories.UserFactory.NewUserEntity();
            user.Email = login;
            user.LastName = "Rossi";
            return user;
        }

        protected override IProductEntity ReadProduct(string codicearticolo, string opzione, int ditta)
        {
            IProductEntity product = EntityFactories.ProductFactory.NewProductEntity();
            product.ItemSKU = codicearticolo;
            product.Name = "Scarpa " + opzione;
            return product;
        }

        protected override ICharacteristicsEntity ReadCharacteristics(string codicearticolo, string opzione, int ditta)
        {
            ICharacteristicsEntity characteristics = EntityFactories.CharacteristicFactory.NewCharacteristicsEntity();
            characteristics.ItemSKU = codicearticolo;
            ICharacteristicEntity brand = EntityFactories.CharacteristicFactory.NewCharacteristicEntity();
            brand.Name = "Marca";
            brand.Values = new[] { "ACME" };
            characteristics.Add(brand);
            return characteristics;
        }

        protected override int ReadQuantityInStock(string codicearticolo, string opzione, int ditta)
        {
            return 37;
        }

        protected override void WriteOrderRows(int ditta, IList<CLSFW_DuGM54_DECORDINI> rows)
        {
            Written.AddRange(rows);
        }
    }

    [Collection("Shop")]
    public class MelnelinTests
    {
        private readonly ShopServices shop;

        public MelnelinTests(ShopServices shop)
        {
            this.shop = shop;
        }

        [Fact]
        public void TestAuthenticationSignsInWithTheDecryptedToken()
        {
            MelnelinWithData melnelin = new MelnelinWithData();
            Assert.True(melnelin.TestAuthentication(1));
            Assert.Equal(200, melnelin.StatusCode);
            Assert.Equal("token-1", shop.Forms["TokenServices"]["Token"]);
            Assert.Equal("app-1", shop.Forms["TokenServices"]["AppId"]);
        }

        [Fact]
        public void RefusedTokenIsReportedAndNothingElseIsCalled()
        {
            MelnelinWithData melnelin = new MelnelinWithData();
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
            CLSFW_ITaxRateListEntity list = new MelnelinWithData().TaxRateGetList(1);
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
            CLSFW_IShippingTypeListEntity list = new MelnelinWithData().ShippingTypeGetList(1);
            Assert.Equal(1, list.countRows());
            Assert.Equal(3, list.GetValue(0).Code);
            Assert.Equal("Corriere", list.GetValue(0).Name);
        }

        [Fact]
        public void UserImportSendsTheCustomerAndReturnsItsId()
        {
            shop.Replies["UserImport"] = ShopServices.Result(200, null, "<Data>77</Data>");
            MelnelinWithData melnelin = new MelnelinWithData();
            Assert.Equal(77, melnelin.UserImport("mario@example.com", 1));
            Assert.Equal(200, melnelin.StatusCode);
            Assert.Contains("mario@example.com", shop.Forms["UserImport"]["Data"]);
            Assert.Contains("Rossi", shop.Forms["UserImport"]["Data"]);
        }

        [Fact]
        public void ProductImportSendsTheItemAndReturnsItsId()
        {
            shop.Replies["ProductImport"] = ShopServices.Result(200, null, "<Data>501</Data>");
            MelnelinWithData melnelin = new MelnelinWithData();
            Assert.Equal(501, melnelin.ProductImport("ART01", "ROSSO", 1));
            Assert.Contains("ART01", shop.Forms["ProductImport"]["Data"]);
            Assert.Contains("Scarpa ROSSO", shop.Forms["ProductImport"]["Data"]);
            Assert.Contains("/ProductServices.aspx", LastCall("ProductImport"));
        }

        [Fact]
        public void ProductCharacteristicsUpdateSendsTheCharacteristics()
        {
            shop.Replies["ProductCharacteristicsUpdate"] = ShopServices.Result(200, null, "<Data>1</Data>");
            MelnelinWithData melnelin = new MelnelinWithData();
            melnelin.ProductCharacteristicsUpdate("ART01", "", 1);
            Assert.Equal(200, melnelin.StatusCode);
            Assert.Equal("", melnelin.ErrorDetails);
            Assert.Contains("ACME", shop.Forms["ProductCharacteristicsUpdate"]["Data"]);
        }

        [Fact]
        public void ProductUpdateQuantityInStockSendsTheStock()
        {
            shop.Replies["ProductUpdateQuantityInStock"] = ShopServices.Result(200, null, "<Data>1</Data>");
            MelnelinWithData melnelin = new MelnelinWithData();
            melnelin.ProductUpdateQuantityInStock("ART01", "", 1);
            Assert.Equal(200, melnelin.StatusCode);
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
            MelnelinWithData melnelin = new MelnelinWithData { DateRif = "01/02/2024" };
            melnelin.OrderGetMoreDetails(5);

            Assert.True(200 == melnelin.StatusCode, melnelin.ErrorDetails);
            Assert.Contains("2024-02-01", shop.Forms["OrderGetList"]["Data"]);
            Assert.Equal(4, melnelin.Written.Count);
            CLSFW_DuGM54_DECORDINI first = melnelin.Written[0];
            Assert.Equal(5, first.GM54_DITTA_CG18);
            Assert.Equal(1, first.GM54_OROXID);
            Assert.Equal("mario@example.com", first.GM54_USEMAIL);
            Assert.Equal("Roma", first.GM54_BICITY);
            Assert.Equal((byte)1, first.GM54_ORVATINCLUDED);
            Assert.Equal("ART01", first.GM54_ITORIGINALCODE);
            Assert.Equal(2, first.GM54_ITQUANTITY);
            Assert.Equal("ART02", melnelin.Written[1].GM54_ITORIGINALCODE);
        }

        [Fact]
        public void ServiceErrorComesBackInStatusCodeAndErrorDetails()
        {
            shop.Replies["ProductImport"] = ShopServices.Result(502, "Item refused", null);
            MelnelinWithData melnelin = new MelnelinWithData();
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
