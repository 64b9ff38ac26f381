''' <summary>
''' Settings files, file helpers, plane geometry and small dialogs shared by the tools.
''' </summary>
Public Module pelritoUtils

    ''' <summary>
    ''' A 3D point with plain public fields, set through the constructor.
    ''' </summary>
    Public Class dPT3d
        Public X As Double
        Public Y As Double
        Public Z As Double

        Public Sub New(ByVal dX As Double, ByVal dY As Double, ByVal dZ As Double)
            X = dX
            Y = dY
            Z = dZ
        End Sub
    End Class

#Region "Settings"

    ''' <summary>
    ''' Settings files hold one KEY=VALUE a line; keys match ignoring case. A missing file or key
    ''' gives "".
    ''' </summary>
    Public Function GetSetting(ByVal sKey As String, ByVal sFile As String, Optional ByVal iReserved As Integer = -1) As String
        ' With no file the result is "". Otherwise the first line whose key matches wins, and
        ' later duplicates are never read.
        If Not File.Exists(sFile) Then Return ""
        For Each sLine In File.ReadAllLines(sFile)
            ' The value is everything after the first "=", trimmed, so it may contain "=" itself.
            ' For example, "ORIGINX = 5000.000 " gives "5000.000".
            If IsKeyLine(sLine, sKey) Then Return sLine.Substring(sLine.IndexOf("=") + 1).Trim
        Next
        Return ""
    End Function

    Private Function IsKeyLine(ByVal sLine As String, ByVal sKey As String) As Boolean
        ' A line matches only when "=" comes after position 0. Lines without "=", or starting with
        ' it, never count as keys; the key is trimmed before the compare.
        Dim ndx As Integer = sLine.IndexOf("=")
        Return ndx > 0 AndAlso String.Equals(sLine.Substring(0, ndx).Trim, sKey, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Replaces the key's line, or appends one; the file is made where there is none.
    ''' </summary>
    Public Sub SetSetting(ByVal sKey As String, ByVal sValue As String, ByVal sFile As String)
        ' The whole file is read and written back, so each call rewrites it all.
        Dim lines As New List(Of String)
        If File.Exists(sFile) Then lines.AddRange(File.ReadAllLines(sFile))
        ' Only the first matching line is replaced, and it takes the new key's spelling.
        Dim i As Integer = lines.FindIndex(Function(s) IsKeyLine(s, sKey))
        If i < 0 Then
            lines.Add(sKey & "=" & sValue)
        Else
            lines(i) = sKey & "=" & sValue
        End If
        ' WriteAllLines creates the file or overwrites it, but its folder must already exist.
        File.WriteAllLines(sFile, lines)
    End Sub

    Private Function ConfigFile() As String
        Return getAppPath() & "\Settings.TXT"
    End Function

    Public Function GetConfigSetting(ByVal sKey As String) As String
        Return GetSetting(sKey, ConfigFile())
    End Function

    Public Sub SetConfigSetting(ByVal sKey As String, ByVal sValue As String)
        SetSetting(sKey, sValue, ConfigFile())
    End Sub

    Public Sub RestoreWindowLocation(ByVal oForm As Form, ByVal sSettingsFile As String)
        Dim sLeft As String = GetSetting(oForm.Name & "LEFT", sSettingsFile)
        ' A missing LEFT key leaves the form where Windows Forms puts it. Any other missing key
        ' reads as "", which ToInt turns into 0.
        If sLeft = "" Then Exit Sub
        ' Manual is needed, otherwise the default start position overrides Left and Top when the
        ' form is shown.
        oForm.StartPosition = FormStartPosition.Manual
        oForm.Left = ToInt(sLeft)
        oForm.Top = ToInt(GetSetting(oForm.Name & "TOP", sSettingsFile))
        oForm.Width = ToInt(GetSetting(oForm.Name & "WIDTH", sSettingsFile))
        oForm.Height = ToInt(GetSetting(oForm.Name & "HEIGHT", sSettingsFile))
    End Sub

    Public Sub SaveWindowLocation(ByVal oForm As Form, ByVal sSettingsFile As String)
        ' Each SetSetting rewrites the whole file, so saving a window means four reads and writes.
        SetSetting(oForm.Name & "LEFT", oForm.Left.ToString, sSettingsFile)
        SetSetting(oForm.Name & "TOP", oForm.Top.ToString, sSettingsFile)
        SetSetting(oForm.Name & "WIDTH", oForm.Width.ToString, sSettingsFile)
        SetSetting(oForm.Name & "HEIGHT", oForm.Height.ToString, sSettingsFile)
    End Sub

#End Region

    Public Function getAppPath() As String
        Return Application.StartupPath
    End Function

    Public Function GetAppVer() As String
        Return Application.ProductVersion
    End Function

#Region "Text"

    ''' <summary>
    ''' Field i counted from 0; "" past the last field.
    ''' </summary>
    Public Function getCSVField(ByVal i As Integer, ByVal sText As String, ByVal sDelimiter As String) As String
        Dim sFields() As String = sText.Split(sDelimiter)
        ' Past the last field the result is "": getCSVField(2, "a,b", ",") gives "".
        If i < sFields.Length Then Return sFields(i)
        Return ""
    End Function

    Public Function getCSVFieldN(ByVal i As Integer, ByVal sText As String, ByVal sDelimiter As String) As Double
        Return ToDouble(getCSVField(i, sText, sDelimiter))
    End Function

    ''' <summary>
    ''' The number at the start of the text, read with a "." decimal point; empty text is 0.
    ''' </summary>
    Public Function ToDouble(ByVal sText As String) As Double
        ' Val reads the leading number with a "." decimal point, whatever the culture. "12.5abc"
        ' gives 12.5, and "abc" or "" gives 0.
        Return Val(sText)
    End Function

    Public Function ToInt(ByVal sText As String) As Integer
        ' CInt rounds halves to the even number: "2.5" gives 2 and "3.5" gives 4.
        Return CInt(ToDouble(sText))
    End Function

    Public Function isOdd(ByVal n As Integer) As Boolean
        ' Mod keeps the sign, so -3 Mod 2 is -1, which is still not 0 and counts as odd.
        Return n Mod 2 <> 0
    End Function

#End Region

#Region "Files"

    ''' <summary>
    ''' Names match the pattern ignoring case, as on Windows; a missing folder counts 0.
    ''' </summary>
    Public Function GetFileCount(ByVal sFolder As String, ByVal sPattern As String) As Integer
        Return GetMatchingFiles(sFolder, sPattern).Count
    End Function

    Private Function GetMatchingFiles(ByVal sFolder As String, ByVal sPattern As String) As List(Of String)
        If Not Directory.Exists(sFolder) Then Return New List(Of String)
        ' Both sides are upper-cased before Like, so "*.DDS" matches "00x00.dds". Like also treats
        ' ?, # and [ ] as pattern characters.
        Return Directory.GetFiles(sFolder).Where(Function(f) Path.GetFileName(f).ToUpper Like sPattern.ToUpper).ToList
    End Function

    Public Function GetFileLength(ByVal sFile As String) As Long
        ' FileInfo.Length throws for a missing file, so callers must check first.
        Return New FileInfo(sFile).Length
    End Function

    Public Sub CopyFile(ByVal sFrom As String, ByVal sTo As String)
        ' An existing target is overwritten.
        File.Copy(sFrom, sTo, True)
    End Sub

    Public Sub DeleteFile(ByVal sFile As String)
        If File.Exists(sFile) Then File.Delete(sFile)
    End Sub

    Public Sub DeleteFiles(ByVal sFolder As String, ByVal sPattern As String)
        For Each sFile In GetMatchingFiles(sFolder, sPattern)
            File.Delete(sFile)
        Next
    End Sub

    Public Sub WriteCompleteFile(ByVal sFile As String, ByVal sText As String)
        File.WriteAllText(sFile, sText)
    End Sub

#End Region

    ''' <summary>
    ''' Keeps the window answering while it waits.
    ''' </summary>
    Public Sub pauseForSecs(ByVal dSeconds As Double)
        ' Now is checked every 10 ms. DoEvents handles pending window messages in between, so
        ' timers and clicks run during the wait.
        Dim dtEnd As Date = Now.AddSeconds(dSeconds)
        Do While Now < dtEnd
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Public Sub StartNewApp(ByVal sApp As String, ByVal sArguments As String, ByVal bWaitForExit As Boolean, ByVal bHidden As Boolean, ByVal bMaximised As Boolean)
        Dim info As New ProcessStartInfo(sApp, sArguments)
        ' With the shell turned off, sApp must be a program rather than a document, and
        ' CreateNoWindow takes effect.
        info.UseShellExecute = False
        info.CreateNoWindow = bHidden
        If bMaximised Then info.WindowStyle = ProcessWindowStyle.Maximized
        Dim oProcess As Process = Process.Start(info)
        ' Without the wait, the call returns as soon as the process has started.
        If bWaitForExit Then oProcess.WaitForExit()
    End Sub

#Region "Plane geometry"
    ' Bearings are in radians, clockwise from the +Y axis.

    Public Function asRads(ByVal dDegrees As Double) As Double
        Return pelritoMaths.asRads(dDegrees)
    End Function

    Public Function GetBearing(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        ' The arguments are passed as (dx, dy), which measures clockwise from +Y. From (0,0), a
        ' point at (1,0) gives pi/2 and one at (0,-1) gives pi; west gives -pi/2.
        Return Math.Atan2(x2 - x1, y2 - y1)
    End Function

    Public Function GetDist(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return Math.Sqrt((x2 - x1) ^ 2 + (y2 - y1) ^ 2)
    End Function

    Public Sub BrgDistCalc2D(ByVal x As Double, ByVal y As Double, ByVal dBearing As Double, ByVal dDist As Double, ByRef xOut As Double, ByRef yOut As Double)
        ' Sin for x and Cos for y match that bearing. From (100,200), bearing pi/2 and distance 10
        ' give (110,200).
        xOut = x + dDist * Math.Sin(dBearing)
        yOut = y + dDist * Math.Cos(dBearing)
    End Sub

#End Region

    ''' <summary>
    ''' A small modal dialog with one text box; on OK the typed text comes back through sText.
    ''' </summary>
    Public Function ShowInputDialog(ByRef sText As String, ByVal sCaption As String) As DialogResult
        ' Using disposes the form and all three controls when the dialog returns.
        Using oForm As New Form, txtInput As New TextBox, btnOK As New Button, btnCancel As New Button
            oForm.Text = sCaption
            oForm.ClientSize = New Drawing.Size(300, 70)
            oForm.FormBorderStyle = FormBorderStyle.FixedDialog
            txtInput.SetBounds(10, 10, 280, 20)
            txtInput.Text = sText
            btnOK.SetBounds(130, 40, 75, 23)
            btnOK.Text = "OK"
            btnOK.DialogResult = DialogResult.OK
            btnCancel.SetBounds(215, 40, 75, 23)
            btnCancel.Text = "Cancel"
            btnCancel.DialogResult = DialogResult.Cancel
            oForm.Controls.AddRange(New Control() {txtInput, btnOK, btnCancel})
            ' Enter presses OK and Esc presses Cancel.
            oForm.AcceptButton = btnOK
            oForm.CancelButton = btnCancel
            Dim result As DialogResult = oForm.ShowDialog()
            ' sText changes only on OK; on Cancel, or when the window is closed, the caller's
            ' value stays.
            If result = DialogResult.OK Then sText = txtInput.Text
            Return result
        End Using
    End Function

End Module
