' Stand-in for the Windows host's registry: seeds into Mono's own registry the value that every
' Windows holds and that the installer reads (the system language it checks on the welcome page,
' from this machine's LANG). A step of the start command (README.md).
Imports Microsoft.Win32

Public Module WindowsHost
    Public Sub Seed()
        Using language As RegistryKey = Registry.LocalMachine.CreateSubKey("SYSTEM\CurrentControlSet\Control\Nls\Language")
            language.SetValue("Default", Globalization.CultureInfo.CurrentCulture.LCID.ToString("X4"))
        End Using
    End Sub

    Public Sub Main()
        Seed()
        Console.WriteLine("Windows registry values seeded.")
    End Sub
End Module
