using System;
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
            // The server comes from App.config (PelmeZa.Context); the stand-in listens there.
            using (new LocalWebServices("http://127.0.0.1:18080/"))
            {
                IDataResult<IWSIdentity> signIn = PelmeZaHelpers.Authentication("example-app", "example-token");
                if (signIn.IsError)
                {
                    Console.WriteLine("Sign-in failed: " + signIn.ErrorDetails);
                    return 1;
                }
                IWSIdentity identity = signIn.Data;
                Console.WriteLine("Signed in to " + identity.SiteName + " (account " + identity.AccountId + ")");

                IOrderIdEntity orderId = EntityFactories.OrderFactory.NewOrderIdEntity();
                orderId.OxId = 42;
                IDataResult<IOrderEntity> order = PelmeZaHelpers.NewServices<IOrderApplicationService>().OrderGet(identity, orderId);
                Console.WriteLine(order.IsError ? "OrderGet failed: " + order.ErrorDetails : "Order read: " + order.Data.OxId);
                return order.IsError ? 1 : 0;
            }
        }
    }
}
