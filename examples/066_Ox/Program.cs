// Example: a caller's part of 066_Ox's proxy (sign in, read orders) against the local stand-in of the e-commerce web
// services (stubs/LocalServices/ShopWebServices.cs), started on the address of the PelmeZa.Context setting.
// Usage: OxExample.exe [orderId ...]
using System;
using System.Configuration;
using System.Linq;
using LocalServices;
using Ox.CommonApplicationServices;
using Ox.CommonApplicationServices.Contracts;
using Ox.ProxyApplicationServices;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.OxSecurity;

namespace OxExample
{
    internal static class Program
    {
        private static int Main(string[] args)
        {
            // The server comes from App.config (PelmeZa.Context); the stand-in listens there and holds two orders.
            using (var shop = new ShopWebServices(ConfigurationManager.AppSettings["PelmeZa.Context"]))
            {
                shop.Orders[42] = "<UserEmail>mario.rossi@example.com</UserEmail><BillingCompany>Rossi srl</BillingCompany><BillingCity>Milano</BillingCity>";
                shop.Orders[43] = "<UserEmail>anna.bianchi@example.com</UserEmail><BillingCompany>Bianchi spa</BillingCompany><BillingCity>Roma</BillingCity>";
                IDataResult<IWSIdentity> refused = PelmeZaHelpers.Authentication(shop.AppId, "wrong-token");
                Console.WriteLine("Sign-in with a wrong token: " + refused.ErrorDetails);

                IDataResult<IWSIdentity> signIn = PelmeZaHelpers.Authentication(shop.AppId, shop.Token);
                if (signIn.IsError)
                {
                    Console.WriteLine("Sign-in failed: " + signIn.ErrorDetails);
                    return 1;
                }
                IWSIdentity identity = signIn.Data;
                Console.WriteLine("Signed in to " + identity.SiteName + " (account " + identity.AccountId + ")");

                foreach (int id in args.Length > 0 ? args.Select(int.Parse) : new[] { 42, 43 })
                {
                    IOrderIdEntity orderId = EntityFactories.OrderFactory.NewOrderIdEntity();
                    orderId.OxId = id;
                    IDataResult<IOrderEntity> order = PelmeZaHelpers.NewServices<IOrderApplicationService>().OrderGet(identity, orderId);
                    Console.WriteLine(order.IsError ? "OrderGet " + id + " failed: " + order.ErrorDetails
                        : "Order " + order.Data.OxId + ": " + order.Data.BillingCompany + ", " + order.Data.BillingCity + " (" + order.Data.UserEmail + ")");
                }
                return 0;
            }
        }
    }
}
