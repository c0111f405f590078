Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("Setup")>
<Assembly: AssemblyDescription("Web installer of the retail point-of-sale product")>
<Assembly: AssemblyProduct("Setup")>
<Assembly: ComVisible(False)>
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
' The setup log: log4net reads its settings from Setup.exe.config (App.config).
<Assembly: log4net.Config.XmlConfigurator(Watch:=False)>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Setup.Tests")>
