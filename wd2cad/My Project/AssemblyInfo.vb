Imports System.Reflection
Imports System.Runtime.InteropServices

' General Information about the assembly, read through My.Application.Info

<Assembly: AssemblyTitle("WD2CAD")>
<Assembly: AssemblyDescription("Word2CAD: links ranges of Word documents into drawings as blocks and keeps them up to date")>
<Assembly: AssemblyCompany("AlreMex")>
<Assembly: AssemblyProduct("WD2CAD")>
<Assembly: AssemblyCopyright("Copyright © AlreMex 2026")>
<Assembly: ComVisible(False)>

<Assembly: AssemblyVersion("2.1.0.0")>
<Assembly: AssemblyFileVersion("2.1.0.0")>
