''' <summary>
''' The settings-file rules that every part's jobs rest on.
''' </summary>
Public Class SettingsFileTests

    <Fact>
    Public Sub Keys_MatchIgnoringCase_AndAreReplacedInPlace_AndMissingGivesEmpty()
        ' A fresh temporary name that does not exist yet, so the first read shows that a missing
        ' file gives "".
        Dim sFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".TXT")
        Assert.Equal("", pelritoUtils.GetSetting("ORIGINX", sFile))
        SetSetting("XYZRES", "257x257", sFile)
        SetSetting("OriginX", "5000.000", sFile)
        SetSetting("originx", "5100.000", sFile)
        ' The OriginX line is replaced in place with the latest spelling, "originx", and the line
        ' order is kept.
        Assert.Equal({"XYZRES=257x257", "originx=5100.000"}, File.ReadAllLines(sFile))
        Assert.Equal("5100.000", pelritoUtils.GetSetting("ORIGINX", sFile, -1))
        Assert.Equal("", pelritoUtils.GetSetting("ORIGINY", sFile))
        File.Delete(sFile)
    End Sub

End Class
