' Checks QuadeNex.IniFile.GetString against temporary files: section and key match in any case
' with values trimmed, and a missing file, section or key gives the default.
Imports System.IO

Public Class IniFileTests

    Private Shared Function WriteIni(text As String) As String
        Dim path As String = IO.Path.GetTempFileName()
        File.WriteAllText(path, text)
        Return path
    End Function

    <Fact>
    Public Sub FindsTheTrimmedValueWithNamesInAnyCase()
        ' Launcher=9.9 sits under [Other], so the answer must come from the padded [Version]
        ' section, where the lower-case key launcher matches.
        Dim ini As New QuadeNex.IniFile(WriteIni("[Other]" & vbCrLf & "Launcher=9.9" & vbCrLf & " [Version] " & vbCrLf & "Agent = 1.4.0 " & vbCrLf & "launcher=2.0.1"))
        Assert.Equal("1.4.0", ini.GetString("Version", "Agent", ""))
        Assert.Equal("2.0.1", ini.GetString("VERSION", "Launcher", ""))
    End Sub

    <Fact>
    Public Sub GivesTheDefaultForAMissingFileSectionOrKey()
        Dim ini As New QuadeNex.IniFile(WriteIni("[Version]" & vbCrLf & "Agent=1.4.0"))
        Assert.Equal("none", ini.GetString("Version", "Updater", "none"))
        Assert.Equal("none", ini.GetString("Other", "Agent", "none"))
        ' A fresh GUID path names no file, so the IOException path returns the default.
        Assert.Equal("none", New QuadeNex.IniFile(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).GetString("Version", "Agent", "none"))
    End Sub
End Class
