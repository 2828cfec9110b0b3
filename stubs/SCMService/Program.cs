// Stand-in for the Obdeno SCM web site and web service: starts ScmServer on 127.0.0.1.
// Usage: mono SCMService.exe [sitePort] [servicePort] [certFolder] [adminUser] [adminPassword]
using System;
using System.IO;
using System.Threading;

namespace SCMServiceStandIn
{
    static class Program
    {
        static void Main(string[] args)
        {
            int sitePort = args.Length > 0 ? int.Parse(args[0]) : 8780;
            int servicePort = args.Length > 1 ? int.Parse(args[1]) : 8781;
            string certDir = args.Length > 2 ? args[2] : Path.Combine(Path.GetTempPath(), "scm-cert");
            ScmService service = new ScmService(args.Length > 3 ? args[3] : "admin", args.Length > 4 ? args[4] : "admin");
            // Sample data for trying the client: one area with one folder.
            service.CreateSampleArea("Sample Client", "Documents");
            using (ScmServer server = new ScmServer(service))
            {
                server.Start(ScmServer.EnsureCertificate(certDir), sitePort, servicePort);
                Console.WriteLine("SCM site {0} service {1}; Enter stops.", server.SiteUrl, server.ServiceUrl);
                if (Console.IsInputRedirected) Thread.Sleep(Timeout.Infinite);
                Console.ReadLine();
            }
        }
    }
}
