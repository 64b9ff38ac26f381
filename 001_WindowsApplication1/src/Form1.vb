' Prepares terrain and texture data for one "course" folder under a data folder passed on the
' command line, then starts an editor for it. Every path comes from GetCourseDataFileName, which
' combines _sDataFolder, the course name shown in cboCourse and a type key, so a course must be
' selected before any step runs. A build step either hands work to helper forms (frmBuildDTMimage,
' frmCreateDDS) or starts external executables with a built command line. Typical steps are:
' elevation XYZ to TIF, TIF to PSD through Magick.NET, PSD to TER through the terrain executable,
' partial OBJ files through the mesh importer, and image tiles to DDS grids. RefreshUI marks which
' outputs exist after the steps that call it. New courses are copies of the TEMPLATEWORLD folder,
' with that placeholder replaced in folder names, file names and file text.
Imports System.IO
Imports System.Runtime.InteropServices

Imports ImageMagick
Imports ImageMagick.Drawing
Imports ImageMagick.Formats

Public Class Form1
    ''' <summary>
    ''' Marker characters shown in the status labels: KMTTICK when the expected file exists,
    ''' KMTCROSS when it does not.
    ''' </summary>
    Const KMTTICK As String = ChrW(&HF0FC)
    Const KMTCROSS As String = ChrW(&HF0FB)


    ''' <summary>
    ''' Root folder that holds one subfolder per course; it is set only in Form1_Load from the
    ''' command line.
    ''' </summary>
    Private _sDataFolder As String
    ''' <summary>
    ''' Relative "bin" is resolved against the course folder in GetCourseDataFileName; a value
    ''' containing ":" is taken as an absolute path.
    ''' </summary>
    Private _sBinFolder As String

    ''' <summary>
    ''' Maps a type key to a full path inside the current course folder. With data folder C:\Data
    ''' and course Hills, "XYZ" gives C:\Data\Hills\RAWDATA\Elevation\Hills.XYZ and "_SRTM.XYZ"
    ''' gives ...\Hills_SRTM.XYZ. Keys starting with "_" are appended as a suffix; the others are
    ''' added as an extension after a dot. An unknown key returns the course folder with a trailing
    ''' backslash.
    ''' </summary>
    Private Function GetCourseDataFileName(ByVal sType As String) As String
        Dim sFile As String = ""

        sFile = _sDataFolder + "\" & cboCourse.Text & "\"

        If sType = "XYZ" Or sType = "TIF" Or sType = "PSD" Then
            sFile += "RAWDATA\Elevation\" & cboCourse.Text & "." & sType

        ElseIf sType = "_SRTM.XYZ" Or sType = "_SRTM.TIF" Or sType = "_SRTM.PSD" Then
            sFile += "RAWDATA\Elevation\" & cboCourse.Text & sType

        ElseIf sType = "JPG" Then
            sFile += "RAWDATA\Aerial\" & cboCourse.Text & "." & sType
        ElseIf sType = "_SRTM.JPG" Then
            sFile += "RAWDATA\Aerial\" & cboCourse.Text & sType

        ElseIf sType = "TER" Then
            sFile += "data\" & cboCourse.Text & "." & sType
        ElseIf sType = "_SRTM.TER" Then
            sFile += "data\" & cboCourse.Text & sType

        ElseIf sType = "TERRAIN.EXE" Then
            ' With _sBinFolder = "bin" this gives C:\Data\Hills\bin\terrain_x64.exe, so each
            ' course carries its own tools folder.
            If _sBinFolder.Contains(":") Then
                sFile = _sBinFolder + "\terrain_x64.exe"
            Else
                sFile += _sBinFolder + "\terrain_x64.exe"
            End If

        ElseIf sType = "MESHIMPORT.EXE" Then
            If _sBinFolder.Contains(":") Then
                sFile = _sBinFolder + "\meshimport_x64.exe"
            Else
                sFile += _sBinFolder + "\meshimport_x64.exe"
            End If

        ElseIf sType = "LAUNCH_EDITOR" Then
            sFile += "\pelritoLaunch.bat"

        ElseIf sType = "CourseSettings.TXT" Then
            sFile += "data\" & sType

        End If
        Return sFile
    End Function

    ''' <summary>
    ''' Re-reads the disk state of the current course: one marker label per expected file, file
    ''' counts for the partial SRTM, mesh and DDS tile folders, and the saved resolution.
    ''' </summary>
    Private Sub RefreshUI()
        If File.Exists(GetCourseDataFileName("XYZ")) Then
            lblDTMlocated.Text = KMTTICK
        Else
            lblDTMlocated.Text = KMTCROSS
        End If

        If File.Exists(GetCourseDataFileName("PSD")) Then
            lblPSDlocated.Text = KMTTICK
        Else
            lblPSDlocated.Text = KMTCROSS
        End If

        If File.Exists(GetCourseDataFileName("TER")) Then
            lblTERlocated.Text = KMTTICK
        Else
            lblTERlocated.Text = KMTCROSS
        End If

        If File.Exists(GetCourseDataFileName("JPG")) Then
            lblJPGlocated.Text = KMTTICK
        Else
            lblJPGlocated.Text = KMTCROSS
        End If

        '------------------------------------------
        If File.Exists(GetCourseDataFileName("_SRTM.XYZ")) Then
            lblSRTMDTMlocated.Text = KMTTICK
        Else
            lblSRTMDTMlocated.Text = KMTCROSS
        End If

        ' Partial XYZ and OBJ files share the PartialSRTMs folder; CreateDTMMeshes,
        ' CreateTerrainMeshs and CreateTerrainModels read their inputs from that folder.
        lblCarvedXYZCount.Text = pelritoUtils.GetFileCount(_sDataFolder + "\" + cboCourse.Text & "\RAWDATA\Elevation\PartialSRTMs", "*.xyz")
        lblSRTMObjCount.Text = pelritoUtils.GetFileCount(_sDataFolder + "\" + cboCourse.Text & "\RAWDATA\Elevation\PartialSRTMs", "*.obj")
        lblSRTMmeshCount.Text = pelritoUtils.GetFileCount(_sDataFolder + "\" + cboCourse.Text & "\data\SRTM_Meshes", "*.mesh")


        If File.Exists(GetCourseDataFileName("_SRTM.JPG")) Then
            lblSRTMJPGlocated.Text = KMTTICK
        Else
            lblSRTMJPGlocated.Text = KMTCROSS
        End If

        lblDDSCount.Text = pelritoUtils.GetFileCount(_sDataFolder + "\" + cboCourse.Text & "\data\Tiles", "*.dds")
        lblSRTMDDScount.Text = pelritoUtils.GetFileCount(_sDataFolder + "\" + cboCourse.Text & "\data\SRTM_Tiles", "*.dds")

        Dim sSettingsFile = GetCourseDataFileName("CourseSettings.TXT")


        Dim sVal As String
        ' A course with no saved XYZRES shows 4097x4097, which lnkCreateDDS_LinkClicked turns into
        ' a 16x16 tile grid.
        sVal = pelritoUtils.GetSetting("XYZRES", sSettingsFile, -1)
        If sVal = "" Then
            sVal = "4097x4097"
        End If
        cboResolution.Text = sVal
    End Sub

    Private Function GetResourcesFolder() As String
        Dim sFolder = _sDataFolder + "\" & cboCourse.Text & "\Resources"
        Return sFolder
    End Function

    ''' <summary>
    ''' Expects the TIF beside the XYZ with the same base name, which is where CreateDTMImage's
    ''' generator is asked to work; the PSD is written beside both.
    ''' </summary>
    Private Sub ConvertImage(ByVal sXYZ As String)
        Dim sTIF As String = Path.ChangeExtension(sXYZ, "TIF")
        Dim sTerrainPSD As String
        sTerrainPSD = Path.ChangeExtension(sXYZ, "PSD")
        ' Magick.NET's native library takes paths with this machine's separator.
        sTIF = sTIF.Replace("\"c, Path.DirectorySeparatorChar)
        sTerrainPSD = sTerrainPSD.Replace("\"c, Path.DirectorySeparatorChar)

        Using image As MagickImage = New MagickImage(sTIF)
            image.Write(sTerrainPSD)
        End Using
    End Sub

    Private Sub CreateDTMImage(ByVal sXYZ As String, ByVal iTerResX As Integer, ByVal iTerResY As Integer, ByVal bIsSRTM As Boolean)

        Dim sSettingsFile = GetCourseDataFileName("CourseSettings.TXT")

        Dim oForm As New frmBuildDTMimage
        oForm.Show()
        ' The PSD conversion only runs when the generator reports success, so a failed TIF build
        ' leaves any earlier PSD untouched.
        Dim bOK = oForm.GenerateTerrainTIF(sXYZ, GetResourcesFolder, sSettingsFile, iTerResX, iTerResY, bIsSRTM)
        If bOK Then
            ConvertImage(sXYZ)
        End If
        oForm.Close()

    End Sub

    ''' <summary>
    ''' Runs GenerateTerrainMesh once for each partial XYZ in the PartialSRTMs subfolder beside
    ''' sXYZ. Directory.GetFiles throws if that folder does not exist.
    ''' </summary>
    Private Sub CreateDTMMeshes(ByVal sXYZ As String, ByVal iTerRes As Integer)
        Dim sSettingsFile = GetCourseDataFileName("CourseSettings.TXT")

        Dim oForm As frmBuildDTMimage


        Dim sFiles() = Directory.GetFiles(Path.GetDirectoryName(sXYZ) + "\PartialSRTMs", "*.XYZ")
        oForm = New frmBuildDTMimage
        oForm.Show()
        For Each sFile In sFiles
            oForm.GenerateTerrainMesh(sFile, GetResourcesFolder, sSettingsFile, iTerRes)
        Next
        oForm.Close()
        oForm = Nothing
    End Sub

    ''' <summary>
    ''' x and y are the tile counts of the DDS grid, chosen from the resolution in
    ''' lnkCreateDDS_LinkClicked.
    ''' </summary>
    Private Sub CreateDDSmatrix(ByVal x As Integer, ByVal y As Integer)
        Dim oForm As New frmCreateDDS
        oForm.Show()

        oForm.CreateDDSMatrix(_sDataFolder + "\" + cboCourse.Text, cboCourse.Text, x, y)
        oForm.Close()
        ' The helper form is disposed and a collection is forced after the tiles are built.
        oForm.Dispose()
        GC.Collect()

    End Sub

    Private Sub CreateSRTMDDSmatrix(ByVal x As Integer, ByVal y As Integer)
        Dim oForm As New frmCreateDDS
        oForm.Show()

        oForm.CreateSRTMDDSMatrix(_sDataFolder + "\" + cboCourse.Text, cboCourse.Text, x, y)
        oForm.Close()

    End Sub

    ''' <summary>
    ''' When GetFileLength reports more than 300000000 for the course XYZ, keeps a full copy named
    ''' like Hills-FullRes.XYZ. SimplifyXYZ then writes the reduced data back over the original
    ''' path. The copy is made first, so the full data survives the overwrite.
    ''' </summary>
    Private Sub FixCSVResolution()
        Dim sXYZ As String

        sXYZ = GetCourseDataFileName("XYZ")

        If pelritoUtils.GetFileLength(sXYZ) > 300000000 Then
            MsgBox("Resample")
            Dim sCopyXYZ = Path.GetDirectoryName(sXYZ) + "\" + Path.GetFileNameWithoutExtension(sXYZ) + "-FullRes.XYZ"
            pelritoUtils.CopyFile(sXYZ, sCopyXYZ)
            Dim oForm As New frmBuildDTMimage
            oForm.SimplifyXYZ(sCopyXYZ, sXYZ)
            oForm.Close()
        End If
    End Sub

    Private Sub lnkBuildPSD_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkBuildPSD.LinkClicked
        ' The combo is editable: text that is not two numbers separated by "x" is neither saved
        ' nor built.
        If Not Regex.IsMatch(cboResolution.Text, "^\d{1,9}x\d{1,9}$") Then
            MessageBox.Show("Resolution Not Valid:" & cboResolution.Text)
            Exit Sub
        End If
        ' Saved before building, so RefreshUI reads back the same value into cboResolution after
        ' the build.
        pelritoUtils.SetSetting("XYZRES", cboResolution.Text, GetCourseDataFileName("CourseSettings.TXT"))
        ' The combo text is split at "x", so "2049x4097" gives iX = 2049 and iY = 4097.
        Dim iX As Integer = CInt(pelritoUtils.getCSVFieldN(0, cboResolution.Text, "x"))
        Dim iY As Integer = CInt(pelritoUtils.getCSVFieldN(1, cboResolution.Text, "x"))
        CreateDTMImage(GetCourseDataFileName("XYZ"), iX, iY, False)

        RefreshUI()
    End Sub

    Private Sub panelMain_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panelMain.Paint

    End Sub


    ''' <summary>
    ''' Lists every subfolder of the data folder as a course, including TEMPLATEWORLD, and selects
    ''' the one saved as LASTCOURSE by StartWorld. Setting SelectedIndex raises
    ''' cboCourse_SelectedIndexChanged, which refreshes the labels.
    ''' </summary>
    Private Sub LoadCourseCombo()
        Dim sDirs() As String
        cboCourse.Items.Clear()

        Dim sDefaultCourse As String
        sDefaultCourse = pelritoUtils.GetSetting("LASTCOURSE", _sDataFolder + "\MasterSettings.txt", -1)

        sDirs = Directory.GetDirectories(_sDataFolder)
        Dim i As Integer = 0
        For i = 0 To sDirs.Length - 1
            Dim sFile As String = Path.GetFileName(sDirs(i))
            cboCourse.Items.Add(sFile)
            If sFile = sDefaultCourse Then
                cboCourse.SelectedIndex = cboCourse.Items.Count - 1
            End If

        Next
        ' Sentinel entry, always last; cboCourse_SelectedIndexChanged detects it by its "<Create"
        ' prefix.
        cboCourse.Items.Add("<Create New Course>")

    End Sub

    Private Sub RestoreOptions()

    End Sub

    Private Sub SaveOptions()

    End Sub


    ''' <summary>
    ''' The whole command line is the data folder, with quotes removed, so "C:\Data" quoted becomes
    ''' C:\Data. Without it the form stays empty and no course list is loaded.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Command() <> "" Then
            _sDataFolder = Command().Replace(Chr(34), "")
        End If
        _sBinFolder = "bin"

        If _sDataFolder = "" Then
            MsgBox("No DataDir specified")
            Exit Sub
        End If

        RestoreOptions()
        LoadCourseCombo()
        RefreshUI()

        Me.Text = Me.Text + " v" + pelritoUtils.GetAppVer()

    End Sub

    ''' <summary>
    ''' Height range of the terrain: ExtentZ minus OriginZ from the course settings, with an
    ''' optional key suffix. OriginZ 120.5 and ExtentZ 340.5 give 220.
    ''' </summary>
    Private Function CalcLevelRange(ByVal sSuffix As String) As Double
        Dim sSettingsFile = GetCourseDataFileName("CourseSettings.TXT")

        Dim dBase As Double = pelritoUtils.ToDouble(pelritoUtils.GetSetting("OriginZ" + sSuffix, sSettingsFile, -1))
        Dim dZ As Double = pelritoUtils.ToDouble(pelritoUtils.GetSetting("ExtentZ" + sSuffix, sSettingsFile, -1)) - dBase
        Return dZ
    End Function

    ''' <summary>
    ''' Builds the terrain executable's command line from the PSD, the TER output, a scale, the
    ''' height range, a detail level and a fixed 0.1. The SRTM variant uses detail 1000 and a fixed
    ''' scale of 100; the plain variant uses detail 100 and the scale typed in txtResolution. A
    ''' scale of 2 and a range of 220 give: "...Hills.PSD" -o "...Hills.TER" -s 2 -h 220.000 -d 100
    ''' -t 0.1.
    ''' </summary>
    Private Sub CreateTerrainModel(ByVal bIsSRTM As Boolean)
        Dim sTerrainEXE As String
        sTerrainEXE = GetCourseDataFileName("TERRAIN.EXE")
        ' The height range always uses the unsuffixed OriginZ/ExtentZ keys, even in the SRTM case.
        Dim dLevelRangeZ As Double = CalcLevelRange("")

        Dim sInputPSD As String
        Dim sOutputMESH As String
        sInputPSD = IIf(bIsSRTM, GetCourseDataFileName("_SRTM.PSD"), GetCourseDataFileName("PSD"))
        sOutputMESH = IIf(bIsSRTM, GetCourseDataFileName("_SRTM.TER"), GetCourseDataFileName("TER"))
        Dim iDetail As Integer
        iDetail = IIf(bIsSRTM, 1000, 100)
        Dim dResolution As Double
        dResolution = pelritoUtils.ToDouble(txtResolution.Text)
        If bIsSRTM Then
            dResolution = 100.0
        End If
        Dim sCommand As String

        ' Invariant culture keeps "." as the decimal separator whatever the machine locale, so the
        ' executable gets the same numbers everywhere.
        sCommand = Chr(34) + sInputPSD + Chr(34) + " -o " + Chr(34) + sOutputMESH + Chr(34) + " -s " + dResolution.ToString(CultureInfo.InvariantCulture) + " -h " + dLevelRangeZ.ToString("0.000", CultureInfo.InvariantCulture) + " -d " + CStr(iDetail) + " -t 0.1"

        ' The full command is shown first, and the build waits until the box is closed.
        MessageBox.Show(sTerrainEXE + " " + sCommand)
        ' TER files go to the course's data folder, which may not exist yet in a fresh course.
        Directory.CreateDirectory(Path.GetDirectoryName(GetCourseDataFileName("TER")))
        pelritoUtils.StartNewApp(sTerrainEXE, sCommand, True, True, False)

    End Sub

    ''' <summary>
    ''' Builds one TER per partial PSD, named after it, in the data folder. It uses a fixed scale of
    ''' 62.4, detail 1000, and a height range from settings keyed by the PSD's base name: tile_3.psd
    ''' reads OriginZ_tile_3 and ExtentZ_tile_3.
    ''' </summary>
    Private Sub CreatePartialTerrainModel(ByVal sPartialPSD As String)
        Dim sTerrainEXE As String
        sTerrainEXE = GetCourseDataFileName("TERRAIN.EXE")

        Dim sBaseName As String
        sBaseName = Path.GetFileNameWithoutExtension(sPartialPSD)

        Dim dLevelRangeZ As Double = CalcLevelRange("_" + sBaseName)

        Dim sOutputMESH As String
        sOutputMESH = Path.GetDirectoryName(GetCourseDataFileName("TER")) + "\" + sBaseName + ".TER"

        Dim iDetail As Integer
        iDetail = 1000
        Dim dResolution As Double
        dResolution = 62.4
        Dim sCommand As String

        sCommand = Chr(34) + sPartialPSD + Chr(34) + " -o " + Chr(34) + sOutputMESH + Chr(34) + " -s " + dResolution.ToString(CultureInfo.InvariantCulture) + " -h " + dLevelRangeZ.ToString("0.000", CultureInfo.InvariantCulture) + " -d " + CStr(iDetail) + " -t 0.1"

        MessageBox.Show(sTerrainEXE + " " + sCommand)
        Directory.CreateDirectory(Path.GetDirectoryName(GetCourseDataFileName("TER")))
        pelritoUtils.StartNewApp(sTerrainEXE, sCommand, True, True, False)

    End Sub

    ''' <summary>
    ''' Copies the OBJ into the meshes folder under its own file name, then runs the mesh importer
    ''' on that copy. The source in PartialSRTMs is never passed to the importer.
    ''' </summary>
    Private Sub CreatePartialTerrainMesh(ByVal sPartialOBJ As String, ByVal sMeshesFolder As String)
        Dim sTerrainMeshEXE As String

        Directory.CreateDirectory(sMeshesFolder)

        Dim sOutputMesh As String

        sOutputMesh = sMeshesFolder + "\" + Path.GetFileName(sPartialOBJ)
        pelritoUtils.CopyFile(sPartialOBJ, sOutputMesh)

        sTerrainMeshEXE = GetCourseDataFileName("MESHIMPORT.EXE")

        Dim sTerrainMeshEXEParams As String


        ' The path is quoted so folders with spaces reach the importer as one argument.
        sTerrainMeshEXEParams = Chr(34) + sOutputMesh + Chr(34) + " "
        pelritoUtils.StartNewApp(sTerrainMeshEXE, sTerrainMeshEXEParams, True, True, False)
    End Sub

    ''' <summary>
    ''' Runs the mesh importer for each partial OBJ. The progress form is only shown while the loop
    ''' runs; no work goes through it.
    ''' </summary>
    Private Sub CreateTerrainMeshs()
        Dim sSettingsFile = GetCourseDataFileName("CourseSettings.TXT")
        Dim oForm As frmBuildDTMimage
        Dim sMeshesFolder As String
        Dim sXYZ As String
        sXYZ = GetCourseDataFileName("_SRTM.XYZ")
        ' The same folder that RefreshUI counts.
        sMeshesFolder = Path.GetDirectoryName(sSettingsFile) + "\SRTM_Meshes"
        Dim sFiles() = Directory.GetFiles(Path.GetDirectoryName(sXYZ) + "\PartialSRTMs", "*.obj")

        ' Existing .mesh files are removed first, so the count in RefreshUI only reflects this
        ' run.
        pelritoUtils.DeleteFiles(sMeshesFolder, "*.mesh")
        oForm = New frmBuildDTMimage
        oForm.Show()
        For Each sFile In sFiles
            CreatePartialTerrainMesh(sFile, sMeshesFolder)
        Next
        oForm.Close()
        oForm = Nothing
    End Sub

    ''' <summary>
    ''' Builds one partial TER for each PSD in PartialSRTMs; each build shows its command in a
    ''' message box first.
    ''' </summary>
    Private Sub CreateTerrainModels()
        Dim oForm As frmBuildDTMimage
        Dim sPartialsFolder As String
        Dim sXYZ As String
        sXYZ = GetCourseDataFileName("_SRTM.XYZ")
        sPartialsFolder = Path.GetDirectoryName(sXYZ) + "\PartialSRTMs"
        Dim sFiles() = Directory.GetFiles(sPartialsFolder, "*.psd")

        oForm = New frmBuildDTMimage
        oForm.Show()
        For Each sFile In sFiles
            CreatePartialTerrainModel(sFile)
        Next
        oForm.Close()
        oForm = Nothing
    End Sub

    ''' <summary>
    ''' Saving LASTCOURSE first means the next start preselects this course in LoadCourseCombo. The
    ''' form closes after starting the launch batch file.
    ''' </summary>
    Private Sub StartWorld()
        pelritoUtils.SetSetting("LASTCOURSE", cboCourse.Text, _sDataFolder + "\MasterSettings.txt")
        pelritoUtils.StartNewApp(GetCourseDataFileName("LAUNCH_EDITOR"), "", True, True, False)
        Me.Close()
        Exit Sub

    End Sub

    Private Sub btnLaunch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLaunch.Click
        SaveOptions()


        StartWorld()
    End Sub

    Private Sub panelMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles panelMain.Resize

    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub Form1_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd

    End Sub

    Private Sub TimerResize_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerResize.Tick

    End Sub

    ''' <summary>
    ''' Files under a \bin\ folder are copied as they are; all other files are read as text, and
    ''' every TEMPLATEWORLD is replaced by the course name. A file is only rewritten when it
    ''' contains the placeholder.
    ''' </summary>
    Private Sub UpdatePathReferences(ByVal sNewFile As String, ByVal sNewCourseName As String)

        If sNewFile.Contains("\bin\") Then
            Exit Sub
        End If

        'read in file
        Dim sLines As String
        sLines = System.IO.File.ReadAllText(sNewFile)
        If sLines.Contains("TEMPLATEWORLD") Then
            sLines = sLines.Replace("TEMPLATEWORLD", sNewCourseName)
            System.IO.File.WriteAllText(sNewFile, sLines)
        End If

    End Sub

    ''' <summary>
    ''' Recursive copy of the template tree: the target folder is created first, then each subfolder
    ''' is copied, then this folder's files. The placeholder is replaced in each target folder path
    ''' and file name, so ...\data\TEMPLATEWORLD.TER in the template becomes ...\data\Hills.TER for
    ''' course Hills.
    ''' </summary>
    Private Sub CopyCompleteStructure(ByVal sTemplateFolder As String, ByVal sNewFolder As String, ByVal sNewCourseName As String)
        Dim sSubDirs() As String
        sNewFolder = sNewFolder.Replace("TEMPLATEWORLD", sNewCourseName)
        Directory.CreateDirectory(sNewFolder)
        sSubDirs = System.IO.Directory.GetDirectories(sTemplateFolder)
        Dim i As Integer
        For i = 0 To sSubDirs.Length - 1
            Dim s As String = sSubDirs(i)
            CopyCompleteStructure(s, sNewFolder + "\" + Path.GetFileName(s), sNewCourseName)
        Next

        Dim sFiles() = Directory.GetFiles(sTemplateFolder)
        For Each sOldFile In sFiles
            Dim sNewFile = sNewFolder + "\" + Path.GetFileName(sOldFile)
            sNewFile = sNewFile.Replace("TEMPLATEWORLD", sNewCourseName)
            pelritoUtils.CopyFile(sOldFile, sNewFile)
            UpdatePathReferences(sNewFile, sNewCourseName)
        Next

    End Sub

    ''' <summary>
    ''' An empty name, as from Cancel, creates nothing. Spaces become underscores, so "Blue Hills"
    ''' becomes folder and placeholder value Blue_Hills.
    ''' </summary>
    Private Sub CreateNewCourse()
        Dim sCourseName As String
        sCourseName = InputBox("Enter New Course Name", "New Course")
        If sCourseName = "" Then
            Exit Sub
        End If

        sCourseName = sCourseName.Replace(" ", "_")
        CopyCompleteStructure(_sDataFolder + "\TEMPLATEWORLD", _sDataFolder + "\" + sCourseName, sCourseName)
        MessageBox.Show("Course Created")

    End Sub
    Private Sub cboCourse_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCourse.SelectedIndexChanged
        ' Choosing the sentinel creates the course and rebuilds the list so the new folder appears
        ' among the entries.
        If cboCourse.Text.StartsWith("<Create") Then
            CreateNewCourse()
            LoadCourseCombo()

        End If

        RefreshUI()
    End Sub

    Private Sub SearchAndReplaceInFile(ByVal sFile As String, ByVal sSearch As String, ByVal sReplace As String)
        Dim sText As String
        sText = System.IO.File.ReadAllText(sFile)
        If sText.Contains(sSearch) Then
            sText = sText.Replace(sSearch, sReplace)
            System.IO.File.WriteAllText(sFile, sText)
        End If

    End Sub

    ''' <summary>
    ''' Applies SearchAndReplaceInFile to every file in the folder tree, subfolders first. Every
    ''' file is treated as text, whatever its type.
    ''' </summary>
    Private Sub SearchandReplace(ByVal sFolder As String, ByVal sSearch As String, ByVal sReplace As String)
        Dim sSubDirs() As String

        sSubDirs = System.IO.Directory.GetDirectories(sFolder)
        Dim i As Integer
        For i = 0 To sSubDirs.Length - 1
            Dim s As String = sSubDirs(i)
            SearchandReplace(s, sSearch, sReplace)
        Next

        Dim sFiles() = Directory.GetFiles(sFolder)
        For Each sOldFile In sFiles
            SearchAndReplaceInFile(sOldFile, sSearch, sReplace)
        Next

    End Sub
    ''' <summary>
    ''' Runs one fixed search and replace over a fixed model library folder inside the template.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SearchandReplace("D:\my UniGen Projects\TEMPLATEWORLD\data\ModelLibraries", "V8_Augusta", "ModelLibraries")
        MsgBox("done")
        Exit Sub
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    ''' <summary>
    ''' Shows the exact path where the aerial JPG is expected, so the user knows where to place it.
    ''' </summary>
    Private Sub lblJPGlocated_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblJPGlocated.Click
        MessageBox.Show(GetCourseDataFileName("JPG"))
    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub lnkGenTerrainModel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkGenTerrainModel.LinkClicked
        CreateTerrainModel(False)
        RefreshUI()
    End Sub

    Private Sub lnkBuildSRTMPSD_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkBuildSRTMPSD.LinkClicked
        ' Builds meshes with resolution 32 from the partial SRTM XYZ files beside the course's
        ' SRTM XYZ.
        CreateDTMMeshes(GetCourseDataFileName("_SRTM.XYZ"), 32)
        RefreshUI()
    End Sub

    Private Sub lnkGenSRTMTerrainModel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkGenSRTMTerrainModel.LinkClicked
        CreateTerrainMeshs()
        RefreshUI()
    End Sub

    ''' <summary>
    ''' Chooses the DDS grid from the resolution text: each axis gets (size − 1) / 256 tiles, so
    ''' 4097 gives 16, 2049 gives 8, 1025 gives 4, 513 gives 2 and 257 gives 1. "2049x4097" gives
    ''' 8x16. Any text not listed, including 4097x4097, keeps the 16x16 default.
    ''' </summary>
    Private Sub lnkCreateDDS_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCreateDDS.LinkClicked
        Dim x As Integer = 16
        Dim y As Integer = 16
        Dim sRes = cboResolution.Text
        If sRes = "2049x2049" Then
            x = 8
            y = 8
        End If
        If sRes = "2049x4097" Then
            x = 8
        End If
        If sRes = "2049x1025" Then
            x = 8
            y = 4
        End If
        If sRes = "4097x2049" Then
            y = 8
        End If
        If sRes = "1025x2049" Then
            x = 4
            y = 8
        End If
        If sRes = "2049x1025" Then
            x = 8
            y = 4
        End If
        If sRes = "1025x513" Then
            x = 4
            y = 2
        End If
        If sRes = "513x1025" Then
            x = 2
            y = 4
        End If
        If sRes = "513x257" Then
            x = 2
            y = 1
        End If
        If sRes = "257x513" Then
            x = 1
            y = 2
        End If
        If sRes = "257x257" Then
            x = 1
            y = 1
        End If
        If sRes = "513x513" Then
            x = 2
            y = 2
        End If
        If sRes = "1025x1025" Then
            x = 4
            y = 4
        End If
        CreateDDSmatrix(x, y)

    End Sub

    ''' <summary>
    ''' Hands the SRTM XYZ and the course settings file to CarveDTM. Neither this method nor its
    ''' link handler refreshes the labels, so the partial counts update only after lnkRefresh or
    ''' another step.
    ''' </summary>
    Private Sub CarveSRTMDTM(ByVal sXYZ As String)

        Dim sSettingsFile = GetCourseDataFileName("CourseSettings.TXT")

        Dim oForm As New frmBuildDTMimage
        oForm.Show()
        oForm.CarveDTM(sXYZ, sSettingsFile)
        oForm.Close()

    End Sub

    Private Sub lnkCarveSRTM_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCarveSRTM.LinkClicked
        CarveSRTMDTM(GetCourseDataFileName("_SRTM.XYZ"))
    End Sub

    Private Sub lnkCreateSRTMddsFiles_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCreateSRTMddsFiles.LinkClicked
        ' The SRTM tile grid is a fixed 5x5, whatever resolution is selected.
        CreateSRTMDDSmatrix(5, 5)

    End Sub

    Private Sub lblSRTMTERlocated_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub chkFullImageRes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub chk4096Terrain_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub lnkRefresh_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRefresh.LinkClicked
        RefreshUI()
    End Sub

    Private Sub lblSRTMDTMlocated_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSRTMDTMlocated.Click

    End Sub

    Private Sub lblSRTMJPGlocated_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSRTMJPGlocated.Click
        ' Shows where the SRTM aerial JPG is expected.
        MessageBox.Show(GetCourseDataFileName("_SRTM.JPG"))

    End Sub
End Class
