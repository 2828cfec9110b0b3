Imports System.Reflection
Imports System.Runtime.InteropServices

' The product name is cut at "V" for the program's folders, which Cloud Filer Admin shares.
<Assembly: AssemblyTitle("Cloud Filer")>
<Assembly: AssemblyDescription("")>
<Assembly: AssemblyCompany("Fabrikam Group")>
<Assembly: AssemblyProduct("Cloud Filer V4")>
<Assembly: AssemblyCopyright("")>
<Assembly: AssemblyTrademark("")>
<Assembly: ComVisible(False)>
<Assembly: AssemblyVersion("4.0.0.10")>
<Assembly: AssemblyFileVersion("4.0.0.10")>
