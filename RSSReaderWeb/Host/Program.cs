/*
 * Takes the port from the first argument (8733 when none is given), builds the endpoint address
 * from it and keeps the service up until Enter; leaving the using block disposes the host, which
 * closes it.
 */
using System;
using System.ServiceModel;
using RSSReader.Web;

namespace RSSReader.Web.Host
{
    // Does the web server's part for RSSReaderService: serves it over SOAP (BasicHttpBinding) until Enter.
    public static class Program
    {
        public static void Main(string[] args)
        {
            string port = args.Length > 0 ? args[0] : "8733";
            Uri address = new Uri("http://127.0.0.1:" + port + "/RSSReaderService.svc");
            using (ServiceHost host = new ServiceHost(typeof(RSSReaderService)))
            {
                host.AddServiceEndpoint(typeof(IRSSReaderService), new BasicHttpBinding(), address);
                // An endpoint can't be added to a host once it is open, so Open comes after
                // AddServiceEndpoint.
                host.Open();
                Console.WriteLine("RSSReaderService listens at " + address);
                Console.WriteLine("Press Enter to stop.");
                Console.ReadLine();
            }
        }
    }
}
