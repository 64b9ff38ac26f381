' Polls a web shot-tracking service over HTTP, picks out the newest finished shot for the chosen
' bay, and turns its flight points into a world-coordinate trace written to a text file. Every
' request goes through RequestProtracerData, which echoes traffic to txtResponse and returns an
' empty string on failure. Every reply is cut at "}" into pieces that GetSimpleJSON searches for
' single keys. Bays and targets should be fetched first so that their revisions and the bay id are
' sent by PollForNewShot instead of empty values. TimerMonitor drives poll then shot fetch, while
' TimerCheckHole keeps the tee position and bearing boxes that ProcessNewShot reads up to date.
Imports System.IO
Imports System.Net

Public Class Form1
    ''' <summary>
    ''' Callers test for an empty result, so a failed request and an empty body are handled alike.
    ''' The returned text is the raw body; only the copy shown on screen has "}" swapped for line
    ''' breaks.
    ''' </summary>
    Private Function RequestProtracerData(sRequest As String) As String
        Dim wc As New WebClient()
        Dim sResponse As String = ""
        ' Assigning rather than appending clears the previous exchange, so the box shows only the
        ' latest request and reply.
        txtResponse.Text = sRequest & Environment.NewLine
        Try

            sResponse = wc.DownloadString(sRequest)
            txtResponse.AppendText(sResponse.Replace("}", Environment.NewLine))

        Catch ex As Exception
            txtResponse.AppendText("WebClientErr:" & ex.Message)
            Return ""
        End Try
        Return sResponse
    End Function


    ''' <summary>
    ''' Scans flat text rather than parsing JSON: it finds the quoted key, skips to the next colon
    ''' and takes everything up to the next comma or the end, trimmed. For example, "id" in
    ''' {"name":"Bay 1","id":7 gives 7, while "name" gives "Bay 1" with its quotes still on.
    ''' </summary>
    Private Function GetSimpleJSON(sField As String, sJSON As String) As String
        sField = Chr(34) & sField & Chr(34)
        Dim ndx As Integer = sJSON.IndexOf(sField)
        Dim ndx2 As Integer = -1
        Dim ndx3 As Integer = -1

        ' Returns "" for a missing key or a missing colon, which callers use to skip a piece.
        If ndx < 0 Then Return ""

        ndx2 = sJSON.IndexOf(":", ndx + 1)
        If ndx2 < 0 Then Return ""
        ndx2 += 1

        ndx3 = -1
        ndx3 = sJSON.IndexOf(",", ndx2 + 1)
        ' A value that is last in its piece has no comma after it, so the piece end closes it.
        If ndx3 < 0 Then ndx3 = sJSON.Length
        Return sJSON.Substring(ndx2, ndx3 - ndx2).Trim

    End Function


    Private Sub ExtractBays(sBayInfo As String)

        ' Each piece holds at most one object's fields. Pieces without both a name and an id, such
        ' as the closing bracket text, are skipped.
        Dim sBayNuggets As String() = sBayInfo.Split("}")
        Dim sSimpleJSON As String
        Dim sBayName As String
        Dim sBayID As String
        Dim sBayRevision As String

        ' Clearing first keeps repeated fetches from duplicating entries.
        cboBays.Items.Clear()
        For Each sSimpleJSON In sBayNuggets
            sBayName = GetSimpleJSON("name", sSimpleJSON)
            sBayID = GetSimpleJSON("id", sSimpleJSON)
            sBayRevision = GetSimpleJSON("revision", sSimpleJSON)

            ' Any piece carrying a revision overwrites the box, so the last one in the reply wins.
            If sBayRevision <> "" Then txtBayRev.Text = sBayRevision

            If sBayName = "" Or sBayID = "" Then Continue For
            ' Only the name loses its quotes; the id is kept as returned.
            sBayName = sBayName.Replace(Chr(34), "")

            ' PollForNewShot reads the id as field 1 after "|", so a name
            ' containing "|" would shift the id.
            cboBays.Items.Add(sBayName & " | " & sBayID)
        Next
    End Sub
    ''' <summary>
    ''' Only the targets revision is kept, for PollForNewShot to send back. The last non-empty value
    ''' wins.
    ''' </summary>
    Private Sub ExtractTargets(sTargetInfo As String)
        Dim sTargetNuggets As String() = sTargetInfo.Split("}")
        Dim sSimpleJSON As String
        Dim sTargetRev As String

        For Each sSimpleJSON In sTargetNuggets
            sTargetRev = GetSimpleJSON("revision", sSimpleJSON)

            If sTargetRev <> "" Then txtTargetRev.Text = sTargetRev

        Next


    End Sub


    ''' <summary>
    ''' Returns the id of the last piece whose is_final is the bare text true. For example, with A
    ''' final, B not final and C final, the result is C. Returns "" when none is final.
    ''' </summary>
    Private Function ExtractLatestShotID(sPollInfo As String) As String
        Dim sShotNuggets As String() = sPollInfo.Split("}")
        Dim sSimpleJSON As String
        Dim sShotID As String
        Dim sIsFinal As String
        Dim sLastShotID As String = ""

        For Each sSimpleJSON In sShotNuggets
            sShotID = GetSimpleJSON("shot_id", sSimpleJSON)
            sIsFinal = GetSimpleJSON("is_final", sSimpleJSON)
            If sShotID <> "" And sIsFinal = "true" Then
                sLastShotID = sShotID
            End If
        Next

        Return sLastShotID

    End Function

    Private Sub lnkGetBays_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkGetBays.LinkClicked
        Dim sRequest As String = ""
        Dim sResponse As String = ""

        sRequest = txtURL.Text & "/bays?app_type=" & txtAppType.Text
        sResponse = RequestProtracerData(sRequest)
        If sResponse = "" Then Exit Sub

        ExtractBays(sResponse)
    End Sub


    Private Sub SaveSettings()

        SetConfigSetting("PROTRACERURL", txtURL.Text)
        SetConfigSetting("PROTRACERAPPTYPE", txtAppType.Text)
        SetConfigSetting("PROTRACERDEVID", txtDevID.Text)

    End Sub

    Private Sub LoadSettings()

        txtURL.Text = GetConfigSetting("PROTRACERURL")
        txtAppType.Text = GetConfigSetting("PROTRACERAPPTYPE")
        txtDevID.Text = GetConfigSetting("PROTRACERDEVID")

    End Sub

    ''' <summary>
    ''' Id of the last shot fetched. It starts empty, so the first final shot seen after start-up is
    ''' fetched.
    ''' </summary>
    Private _sLastShotID As String = ""
    ''' <summary>
    ''' Form1_Load always replaces this value, so the initializer only matters before the form
    ''' loads.
    ''' </summary>
    Private _sTrackManFolder As String = "D:\my Unigen Projects\unigineApp\data\TrackMan"
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        LoadSettings()


        ' The output folder is found relative to the executable, unless the path contains
        ' "\Debug", which selects the fixed folder instead.
        _sTrackManFolder = getAppPath() & "\..\data\TrackMan"
        If _sTrackManFolder.Contains("\Debug") Then _sTrackManFolder = "D:\my Unigen Projects\unigineApp\data\TrackMan"

        ' The hole timer starts at load, so the tee boxes fill before any shot is processed.
        TimerCheckHole.Enabled = True

    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
    End Sub

    Private Sub txtResponse_TextChanged(sender As Object, e As EventArgs) Handles txtResponse.TextChanged

    End Sub

    Private Sub chkMonitorBay_CheckedChanged(sender As Object, e As EventArgs) Handles chkMonitorBay.CheckedChanged
        TimerMonitor.Enabled = chkMonitorBay.Checked
    End Sub

    Private Sub PollForNewShot()
        Dim sResponse As String
        Dim sRequest As String
        Dim sBayID As String
        Dim sLastShotID As String

        ' The bay id is the text after the first "|" in the combo entry built by ExtractBays.
        sBayID = getCSVField(1, cboBays.Text, "|").Trim


        sRequest = txtURL.Text & "/poll?app_type=" & txtAppType.Text
        sRequest = sRequest & "&bays_revision=" & txtBayRev.Text
        sRequest = sRequest & "&device_id=" & txtDevID.Text
        sRequest = sRequest & "&targets_revision=" & txtTargetRev.Text
        sRequest = sRequest & "&bay_id=" & sBayID

        sResponse = RequestProtracerData(sRequest)
        If sResponse = "" Then Exit Sub

        sLastShotID = ExtractLatestShotID(sResponse)
        ' Writing "" here on a poll with no final shot is what the monitor tick relies on. A
        ' failed request exits earlier and leaves the old id in place.
        txtShotID.Text = sLastShotID

    End Sub

    Private Sub ProcessNewShot(sShotData As String)
        Dim sTrackMan0TXT As String = _sTrackManFolder & "\0.TXT"
        Dim sShotNuggets As String() = sShotData.Split("}")
        Dim sSimpleJSON As String
        ' txtHoleXYZ holds "x,y,z" as filled by TimerCheckHole.
        Dim ptHole As New dPT3d(getCSVFieldN(0, txtHoleXYZ.Text, ","), getCSVFieldN(1, txtHoleXYZ.Text, ","), getCSVFieldN(2, txtHoleXYZ.Text, ",")) 'set bay coordinates
        Dim dTee_Brg As Double = pelritoMaths.asRads(ToDouble(txtBrg.Text))
        ' Counts only the points that are kept, so skipped pieces leave no gaps in the numbering.
        Dim nNdx As Integer = 1
        Dim sTime As String
        Dim sY As String
        Dim sX As String
        Dim sZ As String
        Dim dZ As Double
        Dim dY As Double
        Dim sResults As String = ""
        Dim sLine As String
        Dim dX As Double = 0
        Dim dFlightDist As Double = 0
        Dim dYToTee As Double = 0
        Dim dXToTee As Double = 0

        For Each sSimpleJSON In sShotNuggets
            sTime = GetSimpleJSON("t", sSimpleJSON)
            sX = GetSimpleJSON("x", sSimpleJSON)
            sY = GetSimpleJSON("y", sSimpleJSON)
            sZ = GetSimpleJSON("z", sSimpleJSON)

            ' Pieces lacking t or y, such as the shot's header fields, are not points.
            If sTime = "" Or sY = "" Then Continue For

            dXToTee = ToDouble(sX)
            dYToTee = ToDouble(sY) * -1 '  Protracer -ve value is left of centerline i.e +ve for trackman
            dFlightDist = ToDouble(sZ)
            dX = 0 'init timer output variables
            dY = 0 'init timer output variables
            dZ = 0

            ' The z value is used as distance along the tee bearing from the hole point. The
            ' second call starts from that result and moves by the x value at a right angle to the
            ' bearing.
            BrgDistCalc2D(ptHole.X, ptHole.Y, dTee_Brg, dFlightDist, dX, dY)
            BrgDistCalc2D(dX, dY, dTee_Brg + (Math.PI / 2), dXToTee, dX, dY)

            ' Because y is negated above, a y of -1.5 raises the point by 1.5 above the hole Z.
            dZ = ptHole.Z + dYToTee  'compensate for ball height above hole height

            ' Each point becomes "n,t,X,Y,Z|" with three decimals and a decimal point, all on one
            ' line. The file is written once, after the loop.
            sLine = nNdx.ToString & "," & sTime & "," '#,t,x,y,z & bar delimited
            ' With the invariant culture, 12.3456 becomes 12.346 whatever the machine's regional
            ' settings.
            sLine = sLine & dX.ToString("0.000", CultureInfo.InvariantCulture) & "," '#,t,x,y,z & bar delimited
            sLine = sLine & dY.ToString("0.000", CultureInfo.InvariantCulture) & "," '#,t,x,y,z & bar delimited
            sLine = sLine & dZ.ToString("0.000", CultureInfo.InvariantCulture) & "|" '#,t,x,y,z & bar delimited

            sResults = sResults & sLine

            nNdx += 1

        Next
        WriteCompleteFile(sTrackMan0TXT, sResults)
    End Sub

    Private Sub RequestShot(sShotID As String)
        Dim sRequest As String
        Dim sResponse As String

        sRequest = txtURL.Text & "/shot?app_type=" & txtAppType.Text
        sRequest = sRequest & "&device_id=" & txtDevID.Text
        sRequest = sRequest & "&shot_id=" & sShotID

        sResponse = RequestProtracerData(sRequest)
        If sResponse = "" Then Exit Sub

        ProcessNewShot(sResponse)
    End Sub

    Private Sub TimerMonitor_Tick(sender As Object, e As EventArgs) Handles TimerMonitor.Tick
        ' The timer is stopped while the blocking requests run and is restarted at the end, so the
        ' interval counts from the end of each poll.
        TimerMonitor.Enabled = False
        lblIncoming.Visible = False
        ' Toggling on every tick makes the label blink as a sign that polling is alive.
        lblPolling.Visible = Not lblPolling.Visible

        PollForNewShot()
        ' A poll with no final shot leaves the box empty and the last shot as it was.
        If txtShotID.Text <> "" And txtShotID.Text <> _sLastShotID Then
            ' Comparing with the stored id means each final shot is fetched once, even though
            ' every poll keeps reporting it.
            lblIncoming.Visible = True 'here to actually request the latest shot_id to build the timer file 
            RequestShot(txtShotID.Text)
            _sLastShotID = txtShotID.Text
        End If

        TimerMonitor.Enabled = True
    End Sub

    Private Sub lnkPoll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkPoll.LinkClicked

        PollForNewShot()

    End Sub

    Private Sub lnkGetShot_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkGetShot.LinkClicked

        RequestShot(txtShotID.Text)

    End Sub

    Private Sub txtShotID_TextChanged(sender As Object, e As EventArgs) Handles txtShotID.TextChanged

    End Sub

    Private Sub lnkGetTargets_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkGetTargets.LinkClicked
        Dim sRequest As String = ""
        Dim sResponse As String = ""

        sRequest = txtURL.Text & "/targets?app_type=" & txtAppType.Text

        sResponse = RequestProtracerData(sRequest)
        If sResponse = "" Then Exit Sub

        ExtractTargets(sResponse)
    End Sub

    ''' <summary>
    ''' Runs from load onward and rereads the tee position and bearing on every tick when the
    ''' settings file exists, overwriting any manual edits in those boxes.
    ''' </summary>
    Private Sub TimerCheckHole_Tick(sender As Object, e As EventArgs) Handles TimerCheckHole.Tick
        Dim sTrackManTxt As String = _sTrackManFolder & "\TrackMan.TXT"

        If Not File.Exists(sTrackManTxt) Then Exit Sub

        txtHoleXYZ.Text = pelritoUtils.GetSetting("TEEXYZ", sTrackManTxt, -1)
        txtBrg.Text = pelritoUtils.GetSetting("TEEBRG", sTrackManTxt, -1)

    End Sub

    Private Sub txtHoleXYZ_TextChanged(sender As Object, e As EventArgs) Handles txtHoleXYZ.TextChanged

    End Sub
End Class
