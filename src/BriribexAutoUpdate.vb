Imports Ionic.Zip

''' <summary>
''' Runs two update checks. One compares the device firmware against the package in the local
''' firmware folder. The other compares the local update.xml against the copy on the update server.
''' In both cases, if the user agrees, it launches an installer and ends the program.
''' </summary>
Public Class BriribexAutoUpdate

    ''' <summary>
    ''' Filled by CheckSoftwareUpdate from update.xml next to the executable. Its Serverpath is used
    ''' as the base URL for the server manifest and for the download.
    ''' </summary>
    Private LocalParameter As UpdateParameter
    ''' <summary>
    ''' Filled from the server's update.xml. ModType and Modfirmware are not read from that file, so
    ''' those two fields stay unset here.
    ''' </summary>
    Private Serverparameter As UpdateParameter


    ''' <summary>
    ''' One field for each element name that the update.xml parsers recognize; a repeated element
    ''' overwrites the earlier value.
    ''' </summary>
    Public Structure UpdateParameter
        Public Serverpath As String
        Public AlternativeServerPath As String
        Public FileName As String
        Public Version As String
        Public Note As String
        Public SetupVersion As String
        Public Summary As String
        Public Execute As String

        Public Modtype As String
        Public Modfirmware As String


    End Structure


    ''' <summary>
    ''' Reverses the major*10000000 + minor*10000 + release packing used for firmware versions. For
    ''' 10020003, the text is "10020003": the last four digits "0003", the three before them "002",
    ''' and the remaining "1" give "1.2.3". The value needs at least eight digits, so the major part
    ''' must be at least 1.
    ''' </summary>
    Private Function strSplitFwVersion(value As Int64) As String

        Dim part1 As String
        Dim part2 As String
        Dim part3 As String
        part1 = Microsoft.VisualBasic.Mid(value.ToString, Len(value.ToString) - 3)
        part2 = Microsoft.VisualBasic.Mid(value.ToString, Len(value.ToString) - 6, 3)
        part3 = Microsoft.VisualBasic.Mid(value.ToString, 1, Len(value.ToString) - 7)
        Return String.Format("{0}.{1}.{2}", CInt(part3), CInt(part2), CInt(part1))

    End Function
    ''' <summary>
    ''' Expects actFirmware as major.minor.release with an optional "-suffix" on the release, which
    ''' is dropped before packing. Val reads only leading digits. For example, "2.10.5-rc" packs to
    ''' 2*10000000 + 10*10000 + 5 = 20100005.
    ''' </summary>
    Public Sub CheckFirmwareUpdate(actFirmware As String)
        Dim nVfwAct As Int64 = 0
        Dim nVfwAvailable As Int64 = 0

        Dim strActVfw() As String = actFirmware.Split(".")
        Dim strActVfwRelease() As String = strActVfw(2).Split("-")
        nVfwAct = Convert.ToInt64(CULng(Val(strActVfw(0))) * 10000000 + CULng(Val(strActVfw(1))) * 10000 + CULng(Val(strActVfwRelease(0))))

        'Rumpf des Update Paketes greifen
        Dim spath As String = System.IO.Path.GetFileName(IO.Directory.GetFiles(Application.StartupPath & "\firmware")(0))

        'Rumpf des Dateinames abschnippeln
        Dim rumpf() As String
        ' The package is the first file that Directory.GetFiles returns from the firmware folder.
        ' Its name must have at least three "_"-separated tokens, and the third token starts with
        ' major.minor.release. For "pkg_fw_2.11.0.zip", strdata is "2","11","0","zip".
        rumpf = spath.Split("_"c)

        'Die Versionsinformation extrahieren
        Dim strdata As String() = rumpf(2).Split(".")

        ' Packed the same way as nVfwAct, so the two values compare numerically: 2.11.0 gives
        ' 20110000.
        nVfwAvailable = CULng(Val(strdata(0)) * 10000000)
        nVfwAvailable = nVfwAvailable + CULng(Val(strdata(1)) * 10000)
        nVfwAvailable = nVfwAvailable + CULng(Val(strdata(2)))

        'Vergleich verfügbares zu vorhandenen Update
        If nVfwAct < nVfwAvailable Then


            ' Reached only when the package is strictly newer. An equal or older package, and a No
            ' answer below, leave the method without doing anything.
            Dim strFwAct As String = strSplitFwVersion(nVfwAct)
            Dim strFwAvail As String = strSplitFwVersion(nVfwAvailable) 'NVfwAvailable
            ' The localized text receives the available version as {0} and the installed version
            ' as {1}.
            If MsgBox(String.Format(rsstrings.GetString("cNewFirmware"), strFwAvail, strFwAct), MsgBoxStyle.YesNo, rsstrings.GetString("cUserMessage")) = MsgBoxResult.Yes Then

                Dim TempPath As String
                'Create temp path for zip file
                TempPath = CreateUniqueTempDirectory()
                ' The package is extracted into a freshly created GUID-named folder, so files from
                ' an earlier run cannot mix with it.
                Using zip1 As ZipFile = ZipFile.Read(Application.StartupPath & "\firmware\" & spath)
                    Dim e As ZipEntry
                    ' here, we extract every entry, but we could extract conditionally,
                    ' based on entry name, size, date, checkbox status, etc.  
                    For Each e In zip1
                        e.Extract(TempPath, ExtractExistingFileAction.OverwriteSilently)
                    Next
                End Using

                MsgBox(rsstrings.GetString("cReadyToFWUpdate"), MsgBoxStyle.OkOnly, rsstrings.GetString("cUserMessage"))

                Dim fwProc As New Process

                ' The first .exe found at the top level of the extracted folder is taken as the
                ' firmware updater; the package must contain at least one.
                Dim fwfiles() As String = IO.Directory.GetFiles(TempPath, "*.exe")

                fwProc.StartInfo.FileName = fwfiles(0)
                fwProc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                fwProc.StartInfo.UseShellExecute = True
                ' The "runas" verb requests elevation, and it takes effect only because
                ' UseShellExecute is True.
                fwProc.StartInfo.Verb = "runas"

                ' The module is sent an AT#ENHRST command and closed before the updater starts, so
                ' these steps must stay in this order. A five-second read timeout is set first.
                If spModule.IsOpen = False Then
                    spModule.Open()
                End If
                spModule.ReadTimeout = 5000
                spModule.WriteLine("AT#ENHRST=1,0" & vbCr)
                spModule.Close()
                fwProc.Start()

                Application.Exit()
                ' Mono's Application.Exit ends only the innermost message loop (the first-start Options
                ' dialog's, when the offer comes during it) and leaves this call to return into the
                ' module check: End ends the program, as the software update does.
                End

            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds a GUID-named path under the user's temp folder and creates it. GetFullPath normalizes
    ''' the combined path, and CreateDirectory does nothing if the folder already exists.
    ''' </summary>
    Private Function CreateUniqueTempDirectory() As String
        'Choose a random subdirectory in %TEMP%.
        Dim uniqueTempDir As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(System.IO.Path.GetTempPath(),
                System.Guid.NewGuid().ToString()))

        System.IO.Directory.CreateDirectory(uniqueTempDir)
        Return uniqueTempDir
    End Function


    ''' <summary>
    ''' Does nothing if there is no local update.xml. When mode is 1, it also reports that the
    ''' installed version is current; other modes stay silent in that case. A newer server version
    ''' prompts the user, downloads and extracts the package, and runs its setup.exe.
    ''' </summary>
    Public Sub CheckSoftwareUpdate(mode As Integer)

        If System.IO.File.Exists(Application.StartupPath & "\update.xml") Then
            Dim reader As Xml.XmlReader
            reader = New Xml.XmlTextReader(Application.StartupPath & "\update.xml")

            ' Element names are matched case-sensitively, and ReadInnerXml takes the element's
            ' content as raw XML text.
            While reader.Read
                If reader.NodeType = Xml.XmlNodeType.Element Then
                    Select Case reader.Name
                        Case "Root"
                            LocalParameter.Serverpath = reader.ReadInnerXml
                        Case "AlternativeRoot"
                            LocalParameter.AlternativeServerPath = reader.ReadInnerXml
                        Case "File"
                            LocalParameter.FileName = reader.ReadInnerXml
                        Case "Note"
                            LocalParameter.Note = reader.ReadInnerXml
                        Case "Version"
                            LocalParameter.Version = reader.ReadInnerXml
                        Case "SetupVersion"
                            LocalParameter.SetupVersion = reader.ReadInnerXml
                        Case "Summary"
                            LocalParameter.Summary = reader.ReadInnerXml

                        Case "ModType"
                            LocalParameter.Modtype = reader.ReadInnerXml
                        Case "Modfirmware"
                            LocalParameter.Modfirmware = reader.ReadInnerXml

                        Case "Execute"
                            LocalParameter.Execute = reader.ReadInnerXml
                    End Select
                End If
            End While
            reader.Close()


            ' The server manifest is expected at the local Root plus "/update.xml".
            Dim r As System.Net.HttpWebRequest = System.Net.WebRequest.Create(LocalParameter.Serverpath & "/update.xml")
            Dim response As System.Net.HttpWebResponse

            ' Any failure to get a response ends the check silently, even in mode 1. This includes
            ' an unreachable server and the HTTP error codes that GetResponse raises as
            ' WebException.
            Try
                response = r.GetResponse
            Catch ex As Exception
                Exit Sub
            End Try

            If response.StatusCode = Net.HttpStatusCode.OK Then

                Dim stream As System.IO.Stream = response.GetResponseStream
                Dim xmlServer As New Xml.XmlTextReader(stream)
                ' With no resolver, external DTDs and entities referenced by the downloaded
                ' document are not fetched.
                xmlServer.XmlResolver = Nothing

                While xmlServer.Read
                    If xmlServer.NodeType = Xml.XmlNodeType.Element Then
                        Select Case xmlServer.Name
                            Case "Root"
                                Serverparameter.Serverpath = xmlServer.ReadInnerXml
                            Case "AlternativeRoot"
                                Serverparameter.AlternativeServerPath = xmlServer.ReadInnerXml
                            Case "File"
                                Serverparameter.FileName = xmlServer.ReadInnerXml
                            Case "Note"
                                Serverparameter.Note = xmlServer.ReadInnerXml
                            Case "Version"
                                Serverparameter.Version = xmlServer.ReadInnerXml
                            Case "SetupVersion"
                                Serverparameter.SetupVersion = xmlServer.ReadInnerXml
                            Case "Summary"
                                Serverparameter.Summary = xmlServer.ReadInnerXml
                            Case "Execute"
                                Serverparameter.Execute = xmlServer.ReadInnerXml

                        End Select
                    End If
                End While
                response.Close()


                ' Both versions must have at least three dot-separated numeric parts, or
                ' ConvertVersionToLong fails.
                If ConvertVersionToLong(LocalParameter.Version) < ConvertVersionToLong(Serverparameter.Version) Then

                    ' Literal "\n" sequences in the server summary become real line breaks in the
                    ' prompt.
                    If MsgBox(String.Format(rsstrings.GetString("cSwUpdateAvailable"), Serverparameter.Version, LocalParameter.Version) &
                              vbNewLine & Serverparameter.Summary.Replace("\n", vbNewLine),
                              MsgBoxStyle.YesNo, rsstrings.GetString("cUserMessage")) = vbYes Then

                        Try

                            ' The archive is fetched from the local Root, not the server's Root.
                            ' It is downloaded with a progress UI and a 6000 ms connection
                            ' timeout, replacing any existing file. GetTempPath already ends with
                            ' a separator, so this path and the one read below name the same file.
                            My.Computer.Network.DownloadFile(New Uri(LocalParameter.Serverpath & "/" & Serverparameter.FileName), IO.Path.GetTempPath & "\" & IO.Path.GetFileName(Serverparameter.FileName), "", "", True, 6000, True)

                            ' A random name under temp, so the folder normally does not exist yet
                            ' and is created here.
                            Dim destTempDirectory As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), System.IO.Path.GetRandomFileName())


                            If My.Computer.FileSystem.DirectoryExists(destTempDirectory) Then
                                My.Computer.FileSystem.DeleteDirectory(destTempDirectory, FileIO.DeleteDirectoryOption.DeleteAllContents)
                            Else
                                My.Computer.FileSystem.CreateDirectory(destTempDirectory)
                            End If

                            Using zip1 As ZipFile = ZipFile.Read(IO.Path.GetTempPath & IO.Path.GetFileName(Serverparameter.FileName))
                                Dim e As ZipEntry
                                ' here, we extract every entry, but we could extract conditionally,
                                ' based on entry name, size, date, checkbox status, etc.  
                                For Each e In zip1
                                    e.Extract(destTempDirectory, ExtractExistingFileAction.OverwriteSilently)
                                Next
                            End Using

                            Dim processStartInfo As ProcessStartInfo = New ProcessStartInfo()
                            ' setup.exe must sit at the root of the archive; it is run directly,
                            ' with "/passive", and without the shell.
                            processStartInfo.FileName = destTempDirectory & "\setup.exe"
                            processStartInfo.Arguments = " /passive"
                            processStartInfo.WindowStyle = ProcessWindowStyle.Normal
                            processStartInfo.UseShellExecute = False

                            Dim setup As Process = System.Diagnostics.Process.Start(processStartInfo)

                            ' Polls once a second until a process named msiexec appears. HasExited
                            ' is sampled before the process scan, so a setup that exits after
                            ' handing off still counts as success. If the setup had exited and no
                            ' msiexec is running, its exit code is thrown. Once msiexec is seen,
                            ' the loop ends and End stops the program.
                            Dim bMsiExecRunning As Boolean = False
                            While bMsiExecRunning = False
                                ' The setup hands the install to msiexec: ended before this look and no msiexec running, it failed.
                                Dim bSetupEnded As Boolean = setup.HasExited
                                Dim processList() As Process


                                processList = Process.GetProcesses

                                For Each proc As Process In processList
                                    If proc.ProcessName = "msiexec" Then
                                        bMsiExecRunning = True
                                    End If
                                Next
                                If bMsiExecRunning = False And bSetupEnded Then Throw New Exception(String.Format("{0}: exit code {1}", processStartInfo.FileName, setup.ExitCode))

                                System.Threading.Thread.Sleep(1000)
                            End While


                            End
                        Catch ex As Exception
                            ' Download, extraction and start errors, and the setup failure thrown
                            ' above, are all shown to the user here instead of ending the program.
                            MsgBox(ex.Message, MsgBoxStyle.OkOnly, rsstrings.GetString("cUserMessage"))
                        End Try

                    End If

                Else


                    ' Only an equal version gives feedback, and only in mode 1; a local version
                    ' newer than the server's passes silently.
                    If ConvertVersionToLong(LocalParameter.Version) = ConvertVersionToLong(Serverparameter.Version) Then

                        If mode = 1 Then


                            MsgBox(rsstrings.GetString("cSwLastVersion"), MsgBoxStyle.OkOnly, rsstrings.GetString("cUserMessage"))


                        End If

                    End If
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Packs "major.minor.release" as release + minor*10000 + major*10000000, so "1.2.3" becomes
    ''' 10020003. Parts after the third are ignored. The order stays consistent while minor is at
    ''' most 999 and release at most 9999.
    ''' </summary>
    Private Function ConvertVersionToLong(value As String) As Long
        Dim retVal As Long
        Dim versiondata() As String
        versiondata = value.Split(".")

        retVal = CInt(versiondata(2)) + CInt(versiondata(1)) * 10000 + CInt(versiondata(0)) * 10000000

        Return retVal

    End Function

End Class
