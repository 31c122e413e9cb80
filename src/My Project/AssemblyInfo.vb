Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("GPS Fleet Monitor")>
<Assembly: AssemblyDescription("")>
<Assembly: AssemblyCompany("")>
<Assembly: AssemblyProduct("GPS Fleet Monitor")>
<Assembly: AssemblyCopyright("Copyright ©  2026")>
<Assembly: AssemblyTrademark("")>
<Assembly: ComVisible(False)>
<Assembly: Guid("0d3f1f5e-9c2b-4a57-9b7e-2f6a8c1d0e11")>
<Assembly: AssemblyVersion("2.5.0.0")>
<Assembly: AssemblyFileVersion("2.5.0.0")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("GPSFleetMonitor.Tests")>
