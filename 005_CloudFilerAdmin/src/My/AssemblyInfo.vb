Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("Cloud Filer Admin")>
<Assembly: AssemblyDescription("")>
<Assembly: AssemblyCompany("")>
<Assembly: AssemblyProduct("Cloud Filer V4")>
<Assembly: AssemblyCopyright("")>
<Assembly: AssemblyTrademark("")>
<Assembly: ComVisible(False)>
<Assembly: AssemblyVersion("4.0.0.10")>
<Assembly: AssemblyFileVersion("4.0.0.10")>
<Assembly: Runtime.CompilerServices.InternalsVisibleTo("VBTests")>
