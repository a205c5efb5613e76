Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("DORRINIX")>
<Assembly: AssemblyDescription("Positive matrix factorization")>
<Assembly: AssemblyCompany("")>
<Assembly: AssemblyProduct("IXDEZO PMF")>
<Assembly: AssemblyCopyright("")>
<Assembly: AssemblyTrademark("")>
<Assembly: ComVisible(False)>
<Assembly: AssemblyVersion("2.0.0.0")>
<Assembly: AssemblyFileVersion("2.0.0.0")>
<Assembly: Runtime.CompilerServices.InternalsVisibleTo("DORRINIX.Tests")>
