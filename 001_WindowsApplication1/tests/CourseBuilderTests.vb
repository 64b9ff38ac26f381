Imports ImageMagick

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Course Builder started as the README says, on a copy of the stand-in data folder.
''' </summary>
Public Class CourseBuilderTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own temporary data folder named from a fresh GUID, so tests
    ''' never see each other's courses; Dispose removes it.
    ''' </summary>
    Private ReadOnly _sData As String = Path.Combine(Path.GetTempPath(), "cb" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Created on first use by Dialogs, so it is made on the thread that runs the test.
    ''' </summary>
    Private _dialogs As DialogAnswerer
    ''' <summary>
    ''' Kept in a field so Dispose can close the form even when an assertion fails partway through a
    ''' test.
    ''' </summary>
    Private _frm As Form1

    ''' <summary>
    ''' xUnit makes a new instance for every test, so the native library load and the data copy
    ''' happen before each one.
    ''' </summary>
    Public Sub New()
        ' Loaded before any form exists, the same order the application's Startup handler keeps.
        Unigine.Image.LoadNativeLibrary()
        ' The destination does not exist yet, so cp -r creates it as a copy of the data folder
        ' rather than nesting data inside it. WaitForExit makes the copy finish before any test
        ' code runs, and this needs a cp command on the path.
        Process.Start("cp", "-r """ & RepoPath("stubs", "data") & """ """ & _sData & """").WaitForExit()
    End Sub

    ''' <summary>
    ''' The form is disposed before the dialog answerer it may still be using. The recursive delete
    ''' then also removes any course folders the test created.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If _frm IsNot Nothing Then _frm.Dispose()
        If _dialogs IsNot Nothing Then _dialogs.Dispose()
        Directory.Delete(_sData, True)
    End Sub

    ''' <summary>
    ''' Made on the test's own thread, where the windows and their dialogs run.
    ''' </summary>
    Private Function Dialogs() As DialogAnswerer
        ' Only the first call creates the answerer; later calls return the same one. Answers
        ' queued before or after Start therefore reach the same instance.
        If _dialogs Is Nothing Then _dialogs = New DialogAnswerer
        Return _dialogs
    End Function

    ''' <summary>
    ''' The answerer is made before the form is shown, so messages raised while the form loads are
    ''' already captured. LASTCOURSE is written and the command line set before Form1 is
    ''' constructed, so the new form sees both.
    ''' </summary>
    Private Function Start(Optional ByVal sCourse As String = Nothing) As Form1
        Dialogs()
        ' With no course given, MasterSettings.txt is left as it was copied.
        If sCourse IsNot Nothing Then SetSetting("LASTCOURSE", sCourse, _sData & "/MasterSettings.txt")
        ' The data folder reaches the form through the command line. Start_WithoutDataFolder shows
        ' what happens when it is left out.
        SetCommandLine(_sData)
        _frm = New Form1
        _frm.Show()
        Return _frm
    End Function

    ''' <summary>
    ''' A course made from TEMPLATEWORLD by Course Builder's own copy, as Create New Course does.
    ''' </summary>
    Private Sub MakeCourse(ByVal sName As String)
        ' A throwaway form is used only to reach its private copy routine. Using disposes it, so
        ' it never stays open beside the form that Start shows.
        Using frm As New Form1
            ' The arguments are the template folder, the new course folder and the course name.
            ' The method is found by its name as a string, so renaming it in Form1 breaks every
            ' test that makes a course.
            CallPrivate(frm, "CopyCompleteStructure", _sData & "/TEMPLATEWORLD", _sData & "/" & sName, sName)
        End Using
    End Sub

    ''' <summary>
    ''' Paths inside the Green course only; for example, CourseFile("data/Green.TER") gives the data
    ''' folder, then Green/data/Green.TER.
    ''' </summary>
    Private Function CourseFile(ByVal ParamArray parts() As String) As String
        Return Path.Combine({_sData, "Green"}.Concat(parts).ToArray)
    End Function

    ''' <summary>
    ''' Points grouped by x, as a DTM export writes them; x and y step by dStep, x from dX0.
    ''' </summary>
    Private Sub WriteGrid(ByVal sFile As String, ByVal iCount As Integer, ByVal dStep As Double, ByVal height As Func(Of Integer, Integer, Double), Optional ByVal dX0 As Double = 5000)
        Dim sb As New Text.StringBuilder
        ' x is the outer loop, so all y values for one x are written together. With iCount 3 and
        ' dStep 2 the points run (5000,7000), (5000,7002), (5000,7004), (5002,7000), and so on.
        For ix As Integer = 0 To iCount - 1
            For iy As Integer = 0 To iCount - 1
                ' Invariant formatting keeps a "." decimal point whatever the machine's culture.
                ' Without it, a comma decimal would add extra fields to each comma-separated line,
                ' for example with the 63.6 step.
                sb.AppendLine(FormattableString.Invariant($"{dX0 + ix * dStep},{7000 + iy * dStep},{height(ix, iy)}"))
            Next
        Next
        ' WriteAllText does not create missing folders, so the parent folder is made first.
        Directory.CreateDirectory(Path.GetDirectoryName(sFile))
        File.WriteAllText(sFile, sb.ToString)
    End Sub

    ''' <summary>
    ''' Top half red, bottom half blue.
    ''' </summary>
    Private Sub WriteAerial(ByVal sFile As String)
        Directory.CreateDirectory(Path.GetDirectoryName(sFile))
        Using img As New MagickImage(MagickColors.Blue, 300, 200)
            ' The rectangle spans rows 0 to 99, painting the top 100 rows red and leaving rows 100
            ' to 199 blue.
            img.Draw(New Drawing.Drawables().FillColor(MagickColors.Red).Rectangle(0, 0, 300, 99))
            img.Write(sFile)
        End Using
    End Sub

    <Fact>
    Public Sub Start_ListsEachCourseThenCreateNew_AndShowsTheVersion()
        MakeCourse("Green")
        Dim frm = Start()
        Dim items = frm.cboCourse.Items.Cast(Of String).ToList
        ' Exactly the two course folders and the create entry. Only the create entry's position,
        ' last, is checked; the order of the two courses is not.
        Assert.Equal(3, items.Count)
        Assert.Contains("Green", items)
        Assert.Contains("TEMPLATEWORLD", items)
        Assert.Equal("<Create New Course>", items(2))
        ' The window title must end with " v" followed by the product version.
        Assert.EndsWith(" v" & GetAppVer(), frm.Text)
    End Sub

    <Fact>
    Public Sub Start_WithoutDataFolder_SaysSoAndListsNothing()
        Dialogs()
        ' With no argument, the form gets no data folder, and the test expects one message and an
        ' empty course list.
        SetCommandLine()
        _frm = New Form1
        _frm.Show()
        Assert.Equal({"No DataDir specified"}, Dialogs.Messages)
        Assert.Empty(_frm.cboCourse.Items)
    End Sub

    <Fact>
    Public Sub Refresh_ShowsCrossesAndZerosForANewCourse_ThenTicksAndCounts()
        MakeCourse("Green")
        Dim frm = Start("Green")
        ' Six "located" labels and five count labels. Each is checked before and after the files
        ' below are made.
        Dim ticks = {frm.lblDTMlocated, frm.lblPSDlocated, frm.lblTERlocated, frm.lblJPGlocated, frm.lblSRTMDTMlocated, frm.lblSRTMJPGlocated}
        Dim counts = {frm.lblCarvedXYZCount, frm.lblSRTMObjCount, frm.lblSRTMmeshCount, frm.lblDDSCount, frm.lblSRTMDDScount}
        ' The cross character the labels show while a file is missing. After the refresh, each
        ' tick label is expected to show U+F0FC instead.
        Dim sCross As String = ChrW(&HF0FB)
        Assert.All(ticks, Sub(l) Assert.Equal(sCross, l.Text))
        Assert.All(counts, Sub(l) Assert.Equal("0", l.Text))
        Assert.Equal("257x257", frm.cboResolution.Text)

        ' Empty files are enough, because only whether the files exist and how many there are gets
        ' checked.
        For Each sFile In {"RAWDATA/Elevation/Green.XYZ", "RAWDATA/Elevation/Green.PSD", "data/Green.TER", "RAWDATA/Aerial/Green.JPG",
                           "RAWDATA/Elevation/Green_SRTM.XYZ", "RAWDATA/Aerial/Green_SRTM.JPG", "RAWDATA/Elevation/PartialSRTMs/SRTM0x0.XYZ",
                           "RAWDATA/Elevation/PartialSRTMs/SRTM1x0.XYZ", "RAWDATA/Elevation/PartialSRTMs/SRTM0x0.obj", "data/SRTM_Meshes/SRTM0x0.mesh",
                           "data/Tiles/00x00.dds", "data/SRTM_Tiles/SRTM0x0.dds"}
            Directory.CreateDirectory(Path.GetDirectoryName(CourseFile(sFile)))
            File.WriteAllText(CourseFile(sFile), "")
        Next
        ClickLink(frm.lnkRefresh)
        Assert.All(ticks, Sub(l) Assert.Equal(ChrW(&HF0FC), l.Text))
        ' The counts follow the order of the counts array: two partial SRTM .XYZ files, then one
        ' .obj, one .mesh, one tile .dds and one SRTM .dds.
        Assert.Equal({"2", "1", "1", "1", "1"}, counts.Select(Function(l) l.Text))
    End Sub

    <Fact>
    Public Sub CreateNewCourse_CopiesTheTemplateUnderTheNewName_AndEmptyOrCancelCreatesNothing()
        Dim sTemplate As String = _sData & "/TEMPLATEWORLD/"
        ' These marker files, whose names and text hold the template name, show which renamings
        ' the copy performs.
        File.WriteAllText(sTemplate & "Resources/TEMPLATEWORLD.TXT", "TEMPLATEWORLD")
        File.WriteAllText(sTemplate & "bin/TEMPLATEWORLD.cfg", "TEMPLATEWORLD")
        Dim frm = Start()
        ' The answer is queued before the selection, because choosing the create entry asks for
        ' the name straight away.
        Dialogs.Answers.Enqueue("Pine Valley")
        frm.cboCourse.SelectedIndex = frm.cboCourse.Items.IndexOf("<Create New Course>")
        ' The space in the typed name becomes an underscore: "Pine Valley" turns into Pine_Valley.
        Assert.Contains("Pine_Valley", frm.cboCourse.Items.Cast(Of String))
        Dim sNew As String = _sData & "/Pine_Valley/"
        Assert.Equal("Pine_Valley", File.ReadAllText(sNew & "Resources/Pine_Valley.TXT"))
        ' The .cfg file is renamed but its contents stay as they were, unlike the .TXT file above,
        ' whose text is replaced.
        Assert.Equal("TEMPLATEWORLD", File.ReadAllText(sNew & "bin/Pine_Valley.cfg"))
        Assert.Contains("Launching world Pine_Valley", File.ReadAllText(sNew & "pelritoLaunch.bat"))
        Assert.True(File.Exists(sNew & "Resources/ElevationTemplate257.TIF"))

        ' An empty name, then Nothing for a cancelled dialog. Neither may add a folder, so only
        ' TEMPLATEWORLD and Pine_Valley remain.
        Dialogs.Answers.Enqueue("")
        frm.cboCourse.SelectedIndex = frm.cboCourse.Items.IndexOf("<Create New Course>")
        Dialogs.Answers.Enqueue(Nothing)
        frm.cboCourse.SelectedIndex = frm.cboCourse.Items.IndexOf("<Create New Course>")
        Assert.Equal(2, Directory.GetDirectories(_sData).Length)
    End Sub

    <Fact>
    Public Sub GenerateTerrainImage_WritesTheHeightsIntoTheTemplate_AndThePSD()
        MakeCourse("Green")
        ' This makes a 257 by 257 grid with step 2. Heights range from 100 at (0,0) to 100 + 512 +
        ' 256 = 868 at (256,256); x runs 5000 to 5512 and y runs 7000 to 7512.
        WriteGrid(CourseFile("RAWDATA/Elevation/Green.XYZ"), 257, 2, Function(ix, iy) 100 + 2 * ix + iy)
        Dim frm = Start("Green")
        ' XYZRES is cleared, so the assertion below shows that the click stored the combo's
        ' resolution.
        SetSetting("XYZRES", "", CourseFile("data/CourseSettings.TXT"))
        frm.cboResolution.Text = "257x257"
        ClickLink(frm.lnkBuildPSD)

        Dim sSettings As String = CourseFile("data/CourseSettings.TXT")
        Assert.Equal("257x257", pelritoUtils.GetSetting("XYZRES", sSettings))
        ' The extents are the largest coordinates, not the spans: 5000 + 256 × 2 = 5512, and 868
        ' for z. The cell count is the number of points minus one, here 256.
        Assert.Equal({"5000.000", "7000.000", "100.000", "5512.000", "7512.000", "868.000", "256", "256"},
                     {"OriginX", "OriginY", "OriginZ", "ExtentX", "ExtentY", "ExtentZ", "CellsX", "CellsY"}.Select(Function(k) pelritoUtils.GetSetting(k, sSettings)))
        Dim sTIF As String = CourseFile("RAWDATA/Elevation/Green.TIF")
        Using reader As New BinaryReader(File.OpenRead(sTIF))
            ' From this fixed offset the pixels are read as 4-byte floats, one after another.
            reader.BaseStream.Position = 22668
            ' The first row written is the last matrix row: x 0, y 256.
            Assert.Equal(256 / 768, reader.ReadSingle, 5)
            ' The last float lies (257 × 257 − 1) × 4 bytes further on. It holds matrix row y 0 at
            ' x 256: 100 + 512 − 100 = 512, over 768.
            reader.BaseStream.Position = 22668 + (257 * 257 - 1) * 4
            Assert.Equal(512 / 768, reader.ReadSingle, 5)
        End Using

        Assert.Equal(ChrW(&HF0FC), frm.lblPSDlocated.Text)
        Using psd As New MagickImage(CourseFile("RAWDATA/Elevation/Green.PSD"))
            Assert.Equal(257UI, psd.Width)
        End Using
    End Sub

    <Fact>
    Public Sub GenerateTerrainImage_OfFlatDataFromXZero_WritesEveryHeightAsZero()
        MakeCourse("Green")
        ' Every height is 50.25 and x starts at 0. The origin and extent z are therefore equal,
        ' the height range is zero, and every pixel is expected to be 0.
        WriteGrid(CourseFile("RAWDATA/Elevation/Green.XYZ"), 257, 2, Function(ix, iy) 50.25, 0)
        Dim frm = Start("Green")
        frm.cboResolution.Text = "257x257"
        ClickLink(frm.lnkBuildPSD)
        ' OriginX "0.000" shows that an x starting at zero is kept as it is.
        Assert.Equal({"0.000", "50.250", "50.250"}, {"OriginX", "OriginZ", "ExtentZ"}.Select(Function(k) pelritoUtils.GetSetting(k, CourseFile("data/CourseSettings.TXT"))))
        Using reader As New BinaryReader(File.OpenRead(CourseFile("RAWDATA/Elevation/Green.TIF")))
            reader.BaseStream.Position = 22668
            Assert.All(Enumerable.Range(0, 257 * 257).Select(Function(i) reader.ReadSingle).ToList, Sub(z) Assert.Equal(0.0F, z))
        End Using
    End Sub

    <Fact>
    Public Sub GenerateTerrainImage_WithoutTheTemplate_OrOfTextThatIsNoResolution_SaysSoAndWritesNothing()
        MakeCourse("Green")
        ' A 3 by 3 grid is enough here, because no image is written when the template is missing.
        WriteGrid(CourseFile("RAWDATA/Elevation/Green.XYZ"), 3, 2, Function(ix, iy) 100)
        Dim frm = Start("Green")
        frm.cboResolution.Text = "513x513"
        ClickLink(frm.lnkBuildPSD)
        ' The new course holds no 513 template. The message joins its text directly to the
        ' backslash path, with no space.
        Assert.Equal("Template Not Found:" & _sData & "\Green\Resources\ElevationTemplate513.TIF", Dialogs.Messages.Single)
        Assert.False(File.Exists(CourseFile("RAWDATA/Elevation/Green.TIF")))

        frm.cboResolution.Text = "abc"
        ClickLink(frm.lnkBuildPSD)
        Assert.Equal("Resolution Not Valid:abc", Dialogs.Messages.Last)
        ' XYZRES still holds 513x513 from the first click, even though that click found no
        ' template. Invalid text like "abc" is not stored.
        Assert.Equal("513x513", pelritoUtils.GetSetting("XYZRES", CourseFile("data/CourseSettings.TXT")))
    End Sub

    <Fact>
    Public Sub GenerateUnigineTerrain_RunsTheTerrainToolOnThePSD()
        MakeCourse("Green")
        Dim frm = Start("Green")
        ' The settings are given directly, and no PSD is needed, because only the tool's arguments
        ' are checked.
        SetSetting("OriginZ", "20.000", CourseFile("data/CourseSettings.TXT"))
        SetSetting("ExtentZ", "120.500", CourseFile("data/CourseSettings.TXT"))
        frm.txtResolution.Text = "0.5"
        ClickLink(frm.lnkGenTerrainModel)
        Dim sArgs As String = File.ReadAllText(CourseFile("data/Green.TER"))
        ' -h is ExtentZ minus OriginZ: 120.5 − 20 gives 100.500. The -s value comes from
        ' txtResolution.
        Assert.Equal(_sData & "\Green\RAWDATA\Elevation\Green.PSD -o " & _sData & "\Green\data\Green.TER -s 0.5 -h 100.500 -d 100 -t 0.1", sArgs.Trim)
        Assert.Equal(ChrW(&HF0FC), frm.lblTERlocated.Text)

        ' The tool reads its numbers with a decimal point, whatever the person's own numbers use.
        WithDecimalComma(Sub() ClickLink(frm.lnkGenTerrainModel))
        ' The second run, under comma decimals, must produce exactly the same argument text.
        Assert.Equal(sArgs, File.ReadAllText(CourseFile("data/Green.TER")))
    End Sub

    Private Sub WriteSRTM()
        ' This makes 161 points each way with step 63.6. Heights are 30 + ix, so they change only
        ' along x.
        WriteGrid(CourseFile("RAWDATA/Elevation/Green_SRTM.XYZ"), 161, 63.6, Function(ix, iy) 30 + ix)
    End Sub

    <Fact>
    Public Sub CarveSRTMDTM_SplitsIntoA5x5GridOf33PointTiles()
        MakeCourse("Green")
        WriteSRTM()
        Dim frm = Start("Green")
        Dim sPartials As String = CourseFile("RAWDATA/Elevation/PartialSRTMs")
        Directory.CreateDirectory(sPartials)
        ' SRTM5x5 lies outside the 0 to 4 grid. The count of 25 afterwards shows that such old
        ' files are removed.
        File.WriteAllText(sPartials & "/SRTM5x5.XYZ", "old")
        ClickLink(frm.lnkCarveSRTM)
        Assert.Equal(25, Directory.GetFiles(sPartials).Length)
        Dim lines = File.ReadAllLines(sPartials & "/SRTM1x0.XYZ")
        Assert.Equal(33 * 33, lines.Length)
        ' Tile column 1 starts at x index 32, tile row 0 is the one with the greatest y.
        Assert.Equal("7035.2", getCSVField(0, lines(0), ",").Substring(0, 6))
        ' The first line has y index 128: 7000 + 128 × 63.6 = 15140.8, which CInt rounds to 15141.
        ' That is the lowest line of the top tile, which spans indexes 128 to 160.
        Assert.Equal(15141, CInt(getCSVFieldN(1, lines(0), ",")))
    End Sub

    <Fact>
    Public Sub GenerateTerrainObjects_MakesAMeshOfEachTile_WithTheCentreFlattened()
        MakeCourse("Green")
        WriteSRTM()
        Dim frm = Start("Green")
        ' An upper-case key works here, because setting keys match ignoring case.
        SetSetting("ORIGINZ", "20", CourseFile("data/CourseSettings.TXT"))
        ClickLink(frm.lnkCarveSRTM)
        ' The meshes and settings take a decimal point, whatever the person's own numbers use.
        WithDecimalComma(Sub() ClickLink(frm.lnkBuildSRTMPSD))
        Dim sPartials As String = CourseFile("RAWDATA/Elevation/PartialSRTMs")
        Assert.Equal("25", frm.lblSRTMObjCount.Text)
        Dim obj = File.ReadAllLines(sPartials & "/SRTM2x2.obj")
        Dim vertices = obj.Where(Function(s) s.StartsWith("v ")).ToList
        ' A 33 by 33 grid gives 1089 vertices and texture coordinates, and 32 × 32 = 1024 quad
        ' faces.
        Assert.Equal(33 * 33, vertices.Count)
        Assert.Equal(33 * 33, obj.Count(Function(s) s.StartsWith("vt ")))
        Assert.Equal(1024, obj.Count(Function(s) s.StartsWith("f ")))
        ' Tile 2x2 starts at x index 64, where the height is 30 + 64 = 94. Less the course OriginZ
        ' of 20 this gives 74, and the tile's own corner sits at local 0,0.
        Assert.Equal("v  0.000 0.000 74.000", vertices(0))
        ' Index 34 is row 1, column 1 of the 33-wide grid, just inside the tile's edge.
        Assert.Equal("v  64.000 64.000 -50.000", vertices(34))
        ' The first face joins vertices 34, 1, 2 and 35, counted from 1, which is one grid cell of
        ' two neighbouring rows.
        Assert.Equal("f 34/34/1 1/1/1 2/2/1 35/35/1 ", obj.First(Function(s) s.StartsWith("f ")))
        Assert.Equal("v  64.000 64.000 11.000", File.ReadAllLines(sPartials & "/SRTM0x0.obj").Where(Function(s) s.StartsWith("v ")).ElementAt(34))
        ' Each tile stores its own OriginZ: 94, the height at tile 2x2's first x index.
        Assert.Equal("94.000", pelritoUtils.GetSetting("OriginZ_SRTM2x2", CourseFile("data/CourseSettings.TXT")))
    End Sub

    <Fact>
    Public Sub GenerateUnigineMeshs_ImportsACopyOfEachOBJ()
        MakeCourse("Green")
        Dim sPartials As String = CourseFile("RAWDATA/Elevation/PartialSRTMs")
        Directory.CreateDirectory(sPartials)
        ' The .obj text is expected to be copied into SRTM_Meshes unchanged.
        File.WriteAllText(sPartials & "/SRTM0x0.obj", "v  0 0 0")
        Directory.CreateDirectory(CourseFile("data/SRTM_Meshes"))
        ' A stale mesh. Afterwards, SRTM0x0.mesh must be the only .mesh file left.
        File.WriteAllText(CourseFile("data/SRTM_Meshes/old.mesh"), "")
        Dim frm = Start("Green")
        ClickLink(frm.lnkGenSRTMTerrainModel)
        Assert.Equal("v  0 0 0", File.ReadAllText(CourseFile("data/SRTM_Meshes/SRTM0x0.obj")))
        Assert.Equal({CourseFile("data/SRTM_Meshes/SRTM0x0.mesh")}, Directory.GetFiles(CourseFile("data/SRTM_Meshes"), "*.mesh"))
        Assert.Equal("1", frm.lblSRTMmeshCount.Text)
    End Sub

    <Fact>
    Public Sub CreateDDSFiles_CutsTheFlippedAerialIntoTheResolutionsGrid()
        MakeCourse("Green")
        Dim frm = Start("Green")
        ' At 513x1025 the test expects 2 columns by 4 rows of 1024-pixel tiles.
        frm.cboResolution.Text = "513x1025"
        ClickLink(frm.lnkCreateDDS)
        ' With no aerial yet there must be exactly one message, "Not Found" joined directly to the
        ' path.
        Assert.StartsWith("Not Found" & _sData & "\Green", Dialogs.Messages.Single)

        WriteAerial(CourseFile("RAWDATA/Aerial/Green.JPG"))
        ClickLink(frm.lnkCreateDDS)
        Dim tiles = Directory.GetFiles(CourseFile("data/Tiles")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(s) s)
        ' Tile names are the column and the row, each two digits: 00 to 01 by 00 to 03, plus
        ' CourseGrain.
        Assert.Equal({"00x00.dds", "00x01.dds", "00x02.dds", "00x03.dds", "01x00.dds", "01x01.dds", "01x02.dds", "01x03.dds", "CourseGrain.dds"}, tiles)
        Using topLeft As New MagickImage(CourseFile("data/Tiles/00x00.dds")), bottomLeft As New MagickImage(CourseFile("data/Tiles/00x03.dds")),
              grain As New MagickImage(CourseFile("data/Tiles/CourseGrain.dds"))
            Assert.Equal(1024UI, topLeft.Width)
            Assert.Equal(1024UI, topLeft.Height)
            ' Blue at the top left means the aerial was flipped, since its blue half is the bottom
            ' one.
            Assert.True(topLeft.GetPixels().GetPixel(10, 10).ToColor().B > 200)
            ' Near the bottom of the lowest tile in the first column the pixel is red, the
            ' aerial's top half.
            Assert.True(bottomLeft.GetPixels().GetPixel(10, 1000).ToColor().R > 200)
            Assert.Equal(512UI, grain.Width)
        End Using
    End Sub

    <Fact>
    Public Sub CreateSRTMDDSFiles_CutsTheSRTMAerialInto5x5Tiles()
        MakeCourse("Green")
        WriteAerial(CourseFile("RAWDATA/Aerial/Green_SRTM.JPG"))
        Dim frm = Start("Green")
        ClickLink(frm.lnkCreateSRTMddsFiles)
        Dim sTiles As String = CourseFile("data/SRTM_Tiles")
        ' The test expects 25 .dds and 25 .JPG tiles, one of each for every cell of the 5 by 5
        ' grid.
        Assert.Equal(25, Directory.GetFiles(sTiles, "*.dds").Length)
        Assert.Equal(25, Directory.GetFiles(sTiles, "*.JPG").Length)
        Using tile As New MagickImage(sTiles & "/SRTM4x0.JPG")
            Assert.Equal(512UI, tile.Width)
            Assert.True(tile.GetPixels().GetPixel(10, 10).ToColor().R > 200)
        End Using
    End Sub

    <Fact>
    Public Sub LaunchCourse_RunsTheLauncherAndTheNextStartSelectsTheCourse()
        MakeCourse("Green")
        Dim frm = Start()
        frm.cboCourse.SelectedIndex = frm.cboCourse.Items.IndexOf("Green")
        ' Launching is expected to dispose the form and store LASTCOURSE.
        frm.btnLaunch.PerformClick()
        Assert.True(frm.IsDisposed)
        Assert.Equal("Green", pelritoUtils.GetSetting("LASTCOURSE", _sData & "/MasterSettings.txt"))
        ' A new form started with no course given selects the stored one.
        Assert.Equal("Green", Start().cboCourse.Text)
    End Sub

    <Fact>
    Public Sub ClickingTheAerialTicks_ShowsTheFilesTheyStandFor()
        MakeCourse("Green")
        Dim frm = Start("Green")
        ' The protected OnClick is reached by its name. Each click is expected to show the path of
        ' its file as a message.
        Raise(frm.lblJPGlocated, "OnClick")
        Raise(frm.lblSRTMJPGlocated, "OnClick")
        Assert.Equal({_sData & "\Green\RAWDATA\Aerial\Green.JPG", _sData & "\Green\RAWDATA\Aerial\Green_SRTM.JPG"}, Dialogs.Messages)
    End Sub

End Class
