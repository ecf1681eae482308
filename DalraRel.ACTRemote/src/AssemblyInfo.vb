Imports System.Reflection
Imports System.Runtime.InteropServices

' Was frmInfo zeigt: Firma, Produkt, Version, Copyright und GUID des Plugins
<Assembly: AssemblyTitle("DalraRel.ACTRemote.Plugin")>
<Assembly: AssemblyDescription("ACT!-Plugin, über das andere Programme Listen in ACT! anzeigen")>
<Assembly: AssemblyCompany("DalraRel")>
<Assembly: AssemblyProduct("ACTRemote-Plugin")>
<Assembly: AssemblyCopyright("© 2006-2022 by DalraRel")>
<Assembly: Guid("559843b8-ed77-4d93-9344-0c93f687b1df")>
<Assembly: AssemblyVersion("1.0.0.0")>
