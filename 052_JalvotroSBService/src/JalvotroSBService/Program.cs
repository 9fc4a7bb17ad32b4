using System.ServiceProcess;

namespace JalvotroSBService
{
    internal static class Program
    {
        private static void Main()
        {
            ServiceBase[] ServicesToRun = { new SBService() };
            // Blocks until the service stops; needs the service manager to start it.
            ServiceBase.Run(ServicesToRun);
        }
    }
}
