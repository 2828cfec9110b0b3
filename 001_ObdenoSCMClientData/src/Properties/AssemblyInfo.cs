using System.Reflection;
using System.Runtime.InteropServices;

[assembly: AssemblyTitle("Obdeno.SCMClient.Data")]
[assembly: AssemblyDescription("Secure Client Manager client data and presenters")]
[assembly: AssemblyCompany("Obdeno")]
[assembly: AssemblyProduct("Secure Client Manager")]
[assembly: AssemblyCopyright("Copyright © Obdeno")]
[assembly: ComVisible(false)]

// LoginPresenter sends the file version's major and minor numbers to the service as ClientVersion.
[assembly: AssemblyVersion("3.0.0.0")]
[assembly: AssemblyFileVersion("3.0.0.0")]
