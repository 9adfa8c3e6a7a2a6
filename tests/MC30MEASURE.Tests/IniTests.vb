Imports System.IO
Imports MC30_MEASURE

Public Class IniTests
    <Fact>
    Sub SettingsRoundTrip()
        Dim file As String = Path.GetTempFileName()
        ' The seed text has a comment line, a blank line, spaces around "=" and a trailing space
        ' in "Other = 7 ". The reads below therefore check that section and key lookups ignore
        ' case and that the value is trimmed to 7.
        IO.File.WriteAllText(file, "; settings" & vbLf & "[Setup]" & vbLf & "Port=COM1" & vbLf & "Other = 7 " & vbLf & vbLf & "[Current]" & vbLf & "menuSetupLinkCUI=0" & vbLf)
        clsIniFile.WriteString("setup", "port", "/dev/ttyUSB1", file)
        clsIniFile.WriteString("Setup", "New", "x", file)
        clsIniFile.WriteString("Added", "Key", "y", file)

        Assert.Equal("/dev/ttyUSB1", clsIniFile.GetString("Setup", "Port", "COM1", file))
        Assert.Equal(7, clsIniFile.GetInt("SETUP", "other", 0, file))
        Assert.Equal("x", clsIniFile.GetString("Setup", "New", "", file))
        Assert.Equal("y", clsIniFile.GetString("Added", "Key", "", file))
        Assert.Equal(0, clsIniFile.GetInt("Current", "menuSetupLinkCUI", 1, file))
        Assert.Equal(1, clsIniFile.GetInt("Current", "Missing", 1, file))
        ' A path that does not exist gives back the default "d".
        Assert.Equal("d", clsIniFile.GetString("Missing", "Port", "d", file + ".none"))
        ' Writes must leave the leading comment and the first section header untouched.
        Assert.StartsWith("; settings" & vbLf & "[Setup]" & vbLf, IO.File.ReadAllText(file))
    End Sub
End Class
