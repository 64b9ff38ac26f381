Imports System.Net

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' ProTracer's window against the stand-in tracking server, serving a copy of ServerData.
''' </summary>
Public Class ProTracerTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh copy of ServerData for each test, because tests overwrite the shot files in it.
    ''' </summary>
    Private ReadOnly _sServerData As String = Path.Combine(Path.GetTempPath(), "pt" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' The TrackMan folder sits one level above the startup folder and is shared with the form, so
    ''' Dispose deletes it.
    ''' </summary>
    Private ReadOnly _sTrackMan As String = Path.GetFullPath(getAppPath() & "/../data/TrackMan")
    Private ReadOnly _iPort As Integer
    Private ReadOnly _server As HttpListener
    Private _frm As Form1

    ''' <summary>
    ''' The files are copied before the server starts serving them. The config settings are written
    ''' before any form is made, so Start_ShowsTheSavedSettings sees them.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(_sServerData)
        For Each sFile In Directory.GetFiles(RepoPath("002_ProTracer", "tests", "ServerData"))
            File.Copy(sFile, Path.Combine(_sServerData, Path.GetFileName(sFile)))
        Next
        _iPort = FreePort()
        _server = ProTracerServer.StartListening(_iPort, _sServerData)
        Directory.CreateDirectory(_sTrackMan)
        ' The hole position and bearing that the form is expected to read about once a second.
        File.WriteAllLines(_sTrackMan & "/TrackMan.TXT", {"TEEXYZ=100,200,30", "TEEBRG=90"})
        SetConfigSetting("PROTRACERURL", "http://localhost:" & _iPort)
        SetConfigSetting("PROTRACERAPPTYPE", "sim")
        SetConfigSetting("PROTRACERDEVID", "dev42")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If _frm IsNot Nothing Then _frm.Dispose()
        _server.Stop()
        Directory.Delete(_sServerData, True)
        Directory.Delete(_sTrackMan, True)
        ' Settings.TXT in the startup folder is removed, so saved URLs and IDs do not carry over
        ' to the next test.
        File.Delete(getAppPath() & "/Settings.TXT")
    End Sub

    ''' <summary>
    ''' Binding to port 0 lets the system choose a free port. It is read and then released for the
    ''' server to take.
    ''' </summary>
    Private Shared Function FreePort() As Integer
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim iPort As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Return iPort
    End Function

    Private Function Start() As Form1
        _frm = New Form1
        _frm.Show()
        Return _frm
    End Function

    Private Function ReadShotFile() As String
        Return File.ReadAllText(_sTrackMan & "/0.TXT")
    End Function

    <Fact>
    Public Sub Start_ShowsTheSavedSettings_AndReadsTheHoleEverySecond()
        Dim frm = Start()
        Assert.Equal({"http://localhost:" & _iPort, "sim", "dev42"}, {frm.txtURL.Text, frm.txtAppType.Text, frm.txtDevID.Text})
        ' Two seconds gives the form's one-second reading at least one turn. pauseForSecs keeps
        ' handling window messages, so its timer can run.
        pauseForSecs(2)
        Assert.Equal("100,200,30", frm.txtHoleXYZ.Text)
        Assert.Equal("90", frm.txtBrg.Text)
    End Sub

    <Fact>
    Public Sub GetBays_ListsEachBayAndItsRevision()
        Dim frm = Start()
        ClickLink(frm.lnkGetBays)
        ' Each bay is listed as its name, " | " and its id.
        Assert.Equal({"Bay 1 | 7", "Bay 2 | 8"}, frm.cboBays.Items.Cast(Of String))
        Assert.Equal("5", frm.txtBayRev.Text)
        Assert.Contains("""name"":""Bay 2""", frm.txtResponse.Text)
    End Sub

    <Fact>
    Public Sub GetTargets_FillsTheTargetRevision()
        Dim frm = Start()
        ClickLink(frm.lnkGetTargets)
        Assert.Equal("12", frm.txtTargetRev.Text)
    End Sub

    <Fact>
    Public Sub PollShots_SendsTheBayAndRevisions_AndTakesTheLastFinalShot()
        Dim frm = Start()
        ClickLink(frm.lnkGetBays)
        ClickLink(frm.lnkGetTargets)
        frm.cboBays.SelectedIndex = 1
        ClickLink(frm.lnkPoll)
        ' The response starts with the request URL: app type, bays revision, device id and targets
        ' revision, then the id of Bay 2, the selected bay.
        Assert.StartsWith("http://localhost:" & _iPort & "/poll?app_type=sim&bays_revision=5&device_id=dev42&targets_revision=12&bay_id=8", frm.txtResponse.Text)
        Assert.Equal("1", frm.txtShotID.Text)

        ' Shot 1 is rewritten as not final, after which the form is expected to clear the shot id.
        File.WriteAllText(_sServerData & "/shot_1.json", "{""shot_id"":1,""is_final"":false}")
        ClickLink(frm.lnkPoll)
        Assert.Equal("", frm.txtShotID.Text)
    End Sub

    <Fact>
    Public Sub GetShot_WritesEachTimedPointFromTheHoleAlongTheBearing()
        Dim frm = Start()
        pauseForSecs(2)
        frm.txtShotID.Text = "1"
        ClickLink(frm.lnkGetShot)
        ' Each point is written as its number counted from 1, t with one decimal, then x, y and z
        ' with three decimals, ending in "|".
        Dim sShot As String = "1,0.0,100.000,200.000,30.000|2,0.5,110.000,199.000,32.000|"
        Assert.Equal(sShot, ReadShotFile)

        ' The simulator reads a decimal point, whatever the person's own numbers use.
        File.Delete(_sTrackMan & "/0.TXT")
        WithDecimalComma(Sub() ClickLink(frm.lnkGetShot))
        Assert.Equal(sShot, ReadShotFile)
    End Sub

    <Fact>
    Public Sub MonitorBay_FetchesEachNewFinalShotOnce()
        Dim frm = Start()
        frm.chkMonitorBay.Checked = True
        pauseForSecs(2.5)
        Assert.StartsWith("1,0.0,", ReadShotFile)

        ' The shot file is deleted, so only a new fetch could write it again.
        File.Delete(_sTrackMan & "/0.TXT")
        pauseForSecs(2)
        Assert.False(File.Exists(_sTrackMan & "/0.TXT"))

        ' Polls with no final shot, then shot 1 final again: it is not fetched again.
        Dim sShot1 As String = File.ReadAllText(_sServerData & "/shot_1.json")
        File.WriteAllText(_sServerData & "/shot_1.json", "{""shot_id"":1,""is_final"":false}")
        pauseForSecs(2)
        ' Shot 1 is final again after non-final polls, yet it must not be fetched a second time.
        File.WriteAllText(_sServerData & "/shot_1.json", sShot1)
        pauseForSecs(2)
        Assert.False(File.Exists(_sTrackMan & "/0.TXT"))

        ' A new id, 3, is fetched, and its first point gives t 0.2.
        File.WriteAllText(_sServerData & "/shot_3.json", "{""shot_id"":3,""is_final"":true,""points"":[{""t"":0.2,""x"":0,""y"":0,""z"":0}]}")
        pauseForSecs(3)
        Assert.StartsWith("1,0.2,", ReadShotFile)
    End Sub

    <Fact>
    Public Sub Closing_SavesTheURLAppTypeAndDeviceID()
        Dim frm = Start()
        frm.txtURL.Text = "http://localhost:1"
        frm.txtAppType.Text = "range"
        frm.txtDevID.Text = "dev7"
        frm.Close()
        ' Each key is read back from Settings.TXT after the form closes.
        Assert.Equal({"http://localhost:1", "range", "dev7"}, {"PROTRACERURL", "PROTRACERAPPTYPE", "PROTRACERDEVID"}.Select(AddressOf GetConfigSetting))
    End Sub

    <Fact>
    Public Sub AServerThatDoesNotAnswer_ShowsTheErrorAndChangesNothing()
        Dim frm = Start()
        ClickLink(frm.lnkGetBays)
        ClickLink(frm.lnkPoll)
        ' Once the listener stops, the next requests fail. The earlier bay list and shot id are
        ' expected to stay as they were.
        _server.Stop()
        ClickLink(frm.lnkGetBays)
        ClickLink(frm.lnkPoll)
        Assert.Contains("WebClientErr:", frm.txtResponse.Text)
        Assert.Equal(2, frm.cboBays.Items.Count)
        Assert.Equal("1", frm.txtShotID.Text)
    End Sub

End Class
