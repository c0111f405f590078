' Stand-in for the Windows host's registry: seeds into Mono's own registry the values that every
' Windows holds and that the installer reads (the system language it checks on the welcome page,
' and the installed .NET Framework). A step of the start command (README.md).
Imports Microsoft.Win32

Public Module WindowsHost
    Public Sub Seed()
        Using language As RegistryKey = Registry.LocalMachine.CreateSubKey("SYSTEM\CurrentControlSet\Control\Nls\Language")
            language.SetValue("Default", Globalization.CultureInfo.CurrentCulture.LCID.ToString("X4"))
            language.SetValue("InstallLanguage", "0409")
        End Using
        Using full As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full")
            full.SetValue("Version", "4.8.03761")
            full.SetValue("Install", 1)
            full.SetValue("Release", 528040)
        End Using
    End Sub

    Public Sub Main()
        Seed()
        Console.WriteLine("Windows registry values seeded.")
    End Sub
End Module
