// Stand-in for the Obdeno SCM web site and web service host: a WCF ServiceHost on 127.0.0.1 with the
// client's own binding (message security, AnonymousForCertificate, certificate "Obdeno Secure Client
// Manager") serving ScmService, and the site's SCMDetail lookup over HTTP.
using System;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Security.Cryptography.X509Certificates;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.ServiceModel.Description;
using System.Text;
using System.Threading;
using Obdeno.SCMClient.Data.SCMService;

namespace SCMServiceStandIn
{
    public class ScmServer : IDisposable
    {
        ServiceHost host;
        HttpListener site;

        public ScmService Service { get; private set; }
        public string SiteUrl { get; private set; }
        public string ServiceUrl { get; private set; }

        public ScmServer(ScmService service)
        {
            Service = service;
        }

        public static int FreePort()
        {
            TcpListener l = new TcpListener(IPAddress.Loopback, 0);
            l.Start();
            int port = ((IPEndPoint)l.LocalEndpoint).Port;
            l.Stop();
            return port;
        }

        /// <summary>Makes the certificate with make-cert.sh when the folder has none, and puts its public
        /// part into LocalMachine/TrustedPeople, where the client looks for it.</summary>
        public static X509Certificate2 EnsureCertificate(string dir)
        {
            string pfx = Path.Combine(dir, "scm.pfx");
            if (!File.Exists(pfx))
            {
                // Made aside and moved in, so that starts running side by side keep one certificate.
                string script = Path.Combine(Path.GetDirectoryName(new Uri(typeof(ScmServer).Assembly.CodeBase).LocalPath), "make-cert.sh");
                string aside = dir + "." + Guid.NewGuid().ToString("N");
                Process p = Process.Start(new ProcessStartInfo("sh", string.Format("\"{0}\" \"{1}\"", script, aside)) { UseShellExecute = false });
                p.WaitForExit();
                if (p.ExitCode != 0) throw new ApplicationException("make-cert.sh failed");
                Directory.CreateDirectory(dir);
                try { File.Move(Path.Combine(aside, "scm.pfx"), pfx); } catch (IOException) { }
                Directory.Delete(aside, true);
            }
            X509Certificate2 cert = new X509Certificate2(pfx, "scm", X509KeyStorageFlags.Exportable);
            X509Store store = new X509Store(StoreName.TrustedPeople, StoreLocation.LocalMachine);
            store.Open(OpenFlags.ReadWrite);
            foreach (X509Certificate2 old in store.Certificates.Find(X509FindType.FindBySubjectDistinguishedName, cert.Subject, false))
            {
                if (old.Thumbprint != cert.Thumbprint) store.Remove(old);
            }
            store.Add(new X509Certificate2(cert.RawData));
            store.Close();
            return cert;
        }

        public void Start(X509Certificate2 cert, int sitePort, int servicePort)
        {
            SiteUrl = string.Format("http://127.0.0.1:{0}", sitePort);
            ServiceUrl = string.Format("http://127.0.0.1:{0}/SCMService.svc", servicePort);

            var elements = new BindingElementCollection();
            elements.Add(SecurityBindingElement.CreateAnonymousForCertificateBindingElement());
            elements.Add(new TextMessageEncodingBindingElement());
            elements.Add(new HttpTransportBindingElement { MaxReceivedMessageSize = 20000000 });
            host = new ServiceHost(Service, new Uri(ServiceUrl));
            host.AddServiceEndpoint(typeof(ISCMService), new CustomBinding(elements), ServiceUrl);
            // On Mono the certificate is taken only from a ServiceCredentials behaviour.
            ServiceCredentials credentials = host.Description.Behaviors.Find<ServiceCredentials>();
            if (credentials == null)
            {
                credentials = new ServiceCredentials();
                host.Description.Behaviors.Add(credentials);
            }
            credentials.ServiceCertificate.Certificate = cert;
            ServiceDebugBehavior debug = host.Description.Behaviors.Find<ServiceDebugBehavior>();
            if (debug != null) debug.IncludeExceptionDetailInFaults = true;
            host.Open();

            site = new HttpListener();
            site.Prefixes.Add(SiteUrl + "/admin/securearea/secureareaservice.svc/SCMDetail/");
            site.Start();
            new Thread(ServeSite) { IsBackground = true }.Start();
        }

        void ServeSite()
        {
            while (site != null && site.IsListening)
            {
                HttpListenerContext ctx;
                try { ctx = site.GetContext(); }
                catch (Exception) { return; }
                byte[] body = Encoding.UTF8.GetBytes(string.Format("<xml><webservice>{0}</webservice><data/><sitepath/></xml>", SecurityElementEscape(ServiceUrl)));
                ctx.Response.ContentType = "text/xml";
                ctx.Response.OutputStream.Write(body, 0, body.Length);
                ctx.Response.Close();
            }
        }

        static string SecurityElementEscape(string s)
        {
            return System.Security.SecurityElement.Escape(s);
        }

        public void Stop()
        {
            if (site != null) { site.Close(); site = null; }
            if (host != null)
            {
                try { host.Close(TimeSpan.FromSeconds(2)); } catch (Exception) { host.Abort(); }
                host = null;
            }
        }

        public void Dispose() { Stop(); }
    }
}
