' Stands in for Windows Installer (msiexec.exe, part of Windows), which the setup in the update
' package hands the install to and which can't be had here. It runs a few seconds, as an install
' does, and installs nothing. The program's update waits for a process named msiexec, and Mono
' names a process after its executable file ("mono msiexec.exe" is "mono-sgen"): so the build
' bundles it with the Mono runtime into a program named msiexec (mkbundle, Msiexec.vbproj), which
' start.sh puts on the PATH, where Windows has its msiexec.
Module Msiexec

    Sub Main(args As String())
        Console.WriteLine("msiexec " & String.Join(" ", args))
        Threading.Thread.Sleep(5000)
    End Sub

End Module
