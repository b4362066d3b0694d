' Stands in for the Telit module maker's firmware updater: the .exe of the firmware package that
' MireLin unpacks and starts through the shell (verb runas) after it has reset the module with
' AT#ENHRST=1,0. It loads the package's firmware (firmware.txt beside it: the version the module
' then answers to AT#SWPKGV) into the module stand-in (stubs/TelitModule) waiting for it: each run
' folder of stubs/start-module.sh (/tmp/telit-module-*) where the stand-in wrote "reset" on
' AT#ENHRST gets the firmware as its file "firmware", which the stand-in reads.
' The build (src/MireLin.vbproj) packs it with firmware.txt into firmware\LE910C1_FW_<version>.zip.
Module FirmwareUpdater

    Function Main() As Integer
        Dim version = IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "firmware.txt")).Trim()
        Dim updated = 0
        For Each run In IO.Directory.GetDirectories("/tmp", "telit-module-*")
            Dim reset = IO.Path.Combine(run, "reset")
            If Not IO.File.Exists(reset) Then Continue For
            IO.File.WriteAllText(IO.Path.Combine(run, "firmware"), version)
            IO.File.Delete(reset)
            Console.WriteLine("Firmware updater: module in {0} updated to {1}", run, version)
            updated += 1
        Next
        If updated = 0 Then Console.Error.WriteLine("Firmware updater: no module is waiting for an update (none was reset)")
        Return If(updated = 0, 1, 0)
    End Function

End Module
