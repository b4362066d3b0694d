Imports System.IO
Imports System.Resources
Imports System.Text.RegularExpressions

' The string table and the data files the program reads while fMain is being built.
Public Class ResourcesTests

    Private Shared Function SrcDir() As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(d.FullName, "src", "MireLin.vbproj"))
            d = d.Parent
        Loop
        Return Path.Combine(d.FullName, "src")
    End Function

    <Fact>
    Public Sub StringTable_HoldsEveryKeyTheCodeAsksFor()
        functions.fCheckAndSetRESXCulture()
        Dim rs = CType(GetType(functions).Assembly.GetType("MireLin.declarations").GetField("rsstrings").GetValue(Nothing), ResourceSet)

        Dim designers = String.Join(vbLf, Directory.GetFiles(SrcDir(), "*.Designer.vb").Select(Function(f) File.ReadAllText(f)))
        Dim missing As New List(Of String)
        For Each f In Directory.GetFiles(SrcDir(), "*.vb")
            For Each m As Match In Regex.Matches(File.ReadAllText(f), "rsstrings\.GetString\((?:""([^""]*)""|(?:(\w+)\.)?Name)\)", RegexOptions.IgnoreCase)
                Dim key = m.Groups(1).Value
                If Not m.Groups(1).Success Then
                    ' A control's or the form's Name, as its designer sets it; a loop variable has none.
                    Dim ctl = If(m.Groups(2).Value = "" OrElse m.Groups(2).Value = "Me", "", m.Groups(2).Value & "\.")
                    Dim text = If(ctl = "", File.ReadAllText(Path.Combine(SrcDir(), Path.GetFileName(f).Split("."c)(0) & ".Designer.vb")), designers)
                    Dim d = Regex.Match(text, "Me\." & ctl & "Name = ""(\w+)""")
                    If Not d.Success Then Continue For
                    key = d.Groups(1).Value
                End If
                If rs.GetString(key) Is Nothing Then missing.Add(Path.GetFileName(f) & ": " & key)
            Next
        Next
        Assert.Empty(missing)
    End Sub

    <Fact>
    Public Sub GraphicsXml_PutsEachBandsChannelsUnderItsTitle()
        LoadGraphicsRange()
        ' One frequency per chart, as ChannelToFrequency gives it for a channel of that band.
        Dim mhz = {773.0, 806.0, 944.6, 1842.8, 2140.0, 2655.0}
        Assert.Equal({"700 MHz", "800 MHz", "900 MHz", "1800 MHz", "2100 MHz", "2600 MHz"}, mhz.Select(Function(f) ReturnBandFromFrequency(f)))
    End Sub

End Class
