Imports System.Reflection
Imports System.Runtime.InteropServices

' General Information about an assembly is controlled through the following
' set of attributes. Change these attribute values to modify the information
' associated with an assembly.

<Assembly: AssemblyTitle("CheckSOLVOLIN")>
<Assembly: AssemblyDescription("Controllo della qualità dei dati di un registro tumori")>
<Assembly: AssemblyCompany("CheckSOLVOLIN")>
<Assembly: AssemblyProduct("CheckSOLVOLIN")>
<Assembly: AssemblyCopyright("Copyright © CheckSOLVOLIN")>
<Assembly: AssemblyTrademark("")>

<Assembly: ComVisible(False)>

' Version information for an assembly consists of the following four values:
'
'      Major Version
'      Minor Version
'      Build Number
'      Revision
'
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>

<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("CheckSOLVOLIN.Tests")>
