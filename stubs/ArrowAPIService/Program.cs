// Stand-in for the second program of the thermal link: it hosts that program's API service (see
// Service.cs) on this machine, at the address given as its argument (default the one in
// CodeBase's App.config), until its input ends or it is stopped.
using System;
using System.ServiceModel;

namespace ArrowAPIService
{
    static class Program
    {
        static int Main(string[] args)
        {
            var Address = args.Length > 0 ? args[0] : "net.tcp://localhost:8733/AFTAPI";
            using (var Host = new ServiceHost(new ArrowModel(), new Uri(Address)))
            {
                Host.AddServiceEndpoint(typeof(IAFTAPI), new NetTcpBinding(SecurityMode.None), "");
                Host.Open();
                Console.WriteLine("ready " + Address);
                Console.Out.Flush();
                while (Console.ReadLine() != null) { }
            }
            return 0;
        }
    }
}
