' Stands in for the maker's setup.exe in the update package (MireLinSetup.zip), which can't be had
' here. As a setup does, it hands the install to Windows Installer: it starts msiexec (the
' stand-in in ../Msiexec, on the PATH) with its own options (the program's update passes
' /passive) and waits for it to end.
Module Setup

    Sub Main(args As String())
        Process.Start(New ProcessStartInfo("msiexec", String.Join(" ", args)) With {.UseShellExecute = False}).WaitForExit()
    End Sub

End Module
