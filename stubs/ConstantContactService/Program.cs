// Starts the Constant Contact stand-in (no type of the service): ConstantContactService.exe [port]
// (default 61874), until Enter is pressed. Point the settings' ApiBase at http://127.0.0.1:PORT/v3
// and TokenEndpoint at http://127.0.0.1:PORT/token.
using System;

namespace ConstantContactService
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            int port = args.Length > 0 ? int.Parse(args[0]) : 61874;
            using (var service = new ConstantContactStandIn(port))
            {
                service.Start();
                Console.WriteLine("Constant Contact stand-in on " + service.Prefix);
                Console.ReadLine();
            }
        }
    }
}
