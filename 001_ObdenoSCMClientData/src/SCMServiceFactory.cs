/*
 * Builds one shared WCF client for the sync service and caches it, using a custom binding with
 * message security keyed to the service's X.509 certificate and no client certificate. The
 * WebService getter creates the proxy on its first read and returns the same instance after that.
 * ResetService disposes the proxy so the next read builds a new one. Proxy host, port, keep-alive
 * and credentials are read from Globals.AppSettings only when the proxy is built, so a change to
 * them takes effect only after a reset.
 */
using System;
using System.ServiceModel;
using Obdeno.SCMClient.Data.SCMService;
using System.Security.Cryptography.X509Certificates;
using System.ServiceModel.Channels;

namespace Obdeno.SCMClient.Data
{
    public class SCMServiceFactory
    {
        /// <summary>
        /// Shared by every caller. It is null until the first WebService read, and null again after
        /// ResetService.
        /// </summary>
        static SCMServiceProxy serviceInstance;

        public static ISCMService MockService
        {
            get
            {
                return null;
            }
        }

        public static ISCMService WebService
        {
            get
            {
                if (serviceInstance == null)
                {
                    Globals.Log.Info("Getting WebService Object");
                    // WCF checks the service certificate against this DNS identity, so the
                    // identity has to agree with the certificate's name.
                    EndpointIdentity keyIdentity = EndpointIdentity.CreateDnsIdentity("Obdeno Secure Client Manager");
                    EndpointAddress ep = new EndpointAddress(new Uri(Globals.IConfig.SyncServiceURL), keyIdentity, new AddressHeaderCollection());
                    serviceInstance = new SCMServiceProxy(CreateAnonymousForCertificateBinding(), ep);
                    // Proxy credentials are set only when proxying is on and both the user name
                    // and the password are present.
                    if (Globals.AppSettings.UseProxy && !String.IsNullOrEmpty(Globals.AppSettings.ProxyUsername) && !String.IsNullOrEmpty(Globals.AppSettings.ProxyPassword))
                    {
                        serviceInstance.ClientCredentials.UserName.UserName = Globals.AppSettings.ProxyUsername;
                        serviceInstance.ClientCredentials.UserName.Password = SCMClientUtilities.DecryptPassword(Globals.AppSettings.ProxyPassword);
                    }
                    // The certificate is looked up by subject in the local machine's TrustedPeople
                    // store and scoped to this endpoint's URI, so it must be installed there
                    // before the first call.
                    serviceInstance.ClientCredentials.ServiceCertificate.SetScopedCertificate(StoreLocation.LocalMachine, StoreName.TrustedPeople, X509FindType.FindBySubjectDistinguishedName, "CN=Obdeno Secure Client Manager, O=Obdeno", serviceInstance.Endpoint.ListenUri);
                    Globals.Log.Info("WebService Object Generated");
                }

                return serviceInstance;
            }
        }

        public static void ResetService()
        {
            if (serviceInstance != null)
            {
                serviceInstance.Dispose();
                serviceInstance = null;
            }
        }

        /// <summary>
        /// Element order matters: security comes first, then message encoding, with the transport
        /// last.
        /// </summary>
        static Binding CreateAnonymousForCertificateBinding()
        {
            var elements = new BindingElementCollection();
            elements.Add(SecurityBindingElement.CreateAnonymousForCertificateBindingElement());
            elements.Add(new TextMessageEncodingBindingElement());
            HttpTransportBindingElement transport = new HttpTransportBindingElement();
            // The transport rejects any received message larger than this many bytes.
            transport.MaxReceivedMessageSize = 5000000;
            if (Globals.AppSettings.UseProxy)
            {
                // An explicit proxy replaces the system default only when both a host and a
                // non-zero port are set.
                if (!String.IsNullOrEmpty(Globals.AppSettings.ProxyHost) && Globals.AppSettings.ProxyPort != 0)
                {
                    transport.UseDefaultWebProxy = false;
                    transport.ProxyAddress = new Uri(String.Format("{0}:{1}", Globals.AppSettings.ProxyHost, Globals.AppSettings.ProxyPort));
                }
                transport.KeepAliveEnabled = !Globals.AppSettings.DisableKeepAlives;
            }
            elements.Add(transport);
            return new CustomBinding(elements);
        }
    }
}
