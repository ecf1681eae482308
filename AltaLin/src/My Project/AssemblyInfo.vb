Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("AltaLin")>
<Assembly: AssemblyDescription("AltaLin shows data of ACT!, AdressPLUS, OLEDB and text sources side by side in two tables and links them.")>
<Assembly: AssemblyCompany("DalraRel")>
<Assembly: AssemblyProduct("AltaLin")>
<Assembly: AssemblyCopyright("Copyright © DalraRel")>
' The first two digits give start and length of the product name for the registration (License.Manager).
<Assembly: AssemblyTrademark("27AltaLin")>
<Assembly: ComVisible(False)>
<Assembly: Guid("a2c0bdf5-27f1-4c52-a0a9-61ae6321c571")>
<Assembly: AssemblyVersion("4.0.0.0")>
<Assembly: AssemblyFileVersion("4.0.0.0")>
<Assembly: Runtime.CompilerServices.InternalsVisibleTo("AltaLin.Tests")>
