// Runs the licence web service stand-in (see LicenceServiceStandIn) until Enter is pressed or
// the process is ended. Port: first argument, else LICENCE_SERVICE_PORT, else a free port.
using System;
using System.Threading;

namespace LicenceService
{
    static class Program
    {
        static void Main(string[] args)
        {
            int port = 0;
            if (args.Length > 0)
            {
                port = int.Parse(args[0]);
            }
            else if (!string.IsNullOrEmpty(Environment.GetEnvironmentVariable("LICENCE_SERVICE_PORT")))
            {
                port = int.Parse(Environment.GetEnvironmentVariable("LICENCE_SERVICE_PORT"));
            }

            using (LicenceServiceStandIn service = LicenceServiceStandIn.Start(port))
            {
                Console.WriteLine(service.Url);
                if (Console.IsInputRedirected)
                {
                    Thread.Sleep(Timeout.Infinite);
                }
                Console.ReadLine();
            }
        }
    }
}
