''' <summary>
''' Reads comma-separated x,y,z height samples into a shared height matrix and writes them out as a
''' terrain TIFF, an OBJ mesh or a set of partial XYZ tiles. A loader (LoadXYZ or LoadSRTMXYZ) must
''' run first: it resets the six extent fields, widens them through AdjustExtents, fills sHgtMatrix
''' and records the extents in a settings file. A writer then reads the same matrix and extents.
''' WriteasTIF overwrites the sample area of a TIFF template copy, and WriteasMesh fills
''' placeholders in an OBJ template copy. GenerateTerrainTIF and GenerateTerrainMesh run this copy,
''' load and write sequence. CarveDTM and CarveDTMattempt1 instead split one XYZ file into
''' SRTM{n}x{m}.XYZ partial files.
''' </summary>
Public Class frmBuildDTMimage
    ''' <summary>
    ''' Indexed (column, row). Each loader ReDims it with upper bounds, so each axis holds one more
    ''' cell than the bound it is given. Cells that get no sample stay 0.
    ''' </summary>
    Private sHgtMatrix(,) As Single
    ''' <summary>
    ''' The six extent fields are set to sentinel values by each loader and by CarveDTM, then
    ''' widened point by point in AdjustExtents.
    ''' </summary>
    Private dMinX As Double
    Private dMaxX As Double
    Private dMinY As Double
    Private dMaxY As Double
    Private dMinZ As Double
    Private dMaxZ As Double

    Private Sub frmBuildDTMimage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The window is sized to fit the 513 by 513 preview box.
        Me.Width = 543
        Me.Height = 563
        Me.picPreview.Width = 513
        Me.picPreview.Height = 513
    End Sub

    ''' <summary>
    ''' Overwrites sample data in place in a TIF that GenerateTerrainTIF has already copied from a
    ''' template, leaving the template's header bytes as they are. The sizes must match the template
    ''' and the matrix must reach indices iSizeX-1 and iSizeY-1.
    ''' </summary>
    Private Sub WriteasTIF(ByVal sTIFF As String, ByVal iSizeX As Integer, ByVal iSizeY As Integer)

        ' FileMode.Open needs the file to exist, so the template copy must be made before this
        ' call.
        Dim fs As New System.IO.FileStream(sTIFF, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)

        Dim binReader As New System.IO.BinaryReader(fs)
        Dim binWriter As New System.IO.BinaryWriter(fs)

        Dim fZrange As Double
        fZrange = dMaxZ - dMinZ
        ' Flat data has no range, and every height is then written as 0.
        If fZrange = 0 Then fZrange = 1

        ' Each supported size pair selects a fixed offset in its template where writing of samples
        ' begins.
        If iSizeX = iSizeY Then
            If iSizeX = 33 Then binWriter.BaseStream.Position = 22118
            If iSizeX = 257 Then binWriter.BaseStream.Position = 22668
            If iSizeX = 2049 Then binWriter.BaseStream.Position = 25992
            If iSizeX = 4097 Then binWriter.BaseStream.Position = 22676
            If iSizeX = 513 Then binWriter.BaseStream.Position = 20448
            If iSizeX = 1025 Then binWriter.BaseStream.Position = 20450
        Else
            If iSizeX = 2049 And iSizeY = 4097 Then binWriter.BaseStream.Position = 22970
            If iSizeX = 2049 And iSizeY = 1025 Then binWriter.BaseStream.Position = 26230
            If iSizeX = 4097 And iSizeY = 2049 Then binWriter.BaseStream.Position = 26240
            If iSizeX = 1025 And iSizeY = 2049 Then binWriter.BaseStream.Position = 27102
            If iSizeX = 2049 And iSizeY = 1025 Then binWriter.BaseStream.Position = 26230
            If iSizeX = 1025 And iSizeY = 513 Then binWriter.BaseStream.Position = 23876
            If iSizeX = 513 And iSizeY = 1025 Then binWriter.BaseStream.Position = 20752
            If iSizeX = 513 And iSizeY = 257 Then binWriter.BaseStream.Position = 19864
        End If

        Dim iy As Integer = 0
        Dim ix As Integer = 0

        ' Rows go from the last index down to 0, so matrix row iSizeY-1 is written first. Each row
        ' is iSizeX four-byte Singles, so a 33 by 33 grid writes 33*33*4 = 4356 bytes.
        For iy = (iSizeY - 1) To 0 Step -1

            For ix = 0 To (iSizeX - 1)
                Dim z As Single
                z = sHgtMatrix(ix, iy)
                ' Heights are normalised to 0..1 over the loaded range: minZ 100, maxZ 300 and z
                ' 250 give 0.75.
                z = CSng((z - dMinZ) / fZrange)
                ' Clamping keeps every written value in 0..1. For example, an unfilled cell
                ' holding 0 becomes 0 when minZ is positive.
                If z < 0 Then z = 0
                If z > 1 Then z = 1
                binWriter.Write(z)
            Next
        Next
        binWriter.Close()
        binReader.Close()
        fs.Close()
    End Sub


    ''' <summary>
    ''' Builds the vertex, texture-coordinate and face text for an iSize by iSize grid and puts it
    ''' into the OBJ file, which must already hold the template copy.
    ''' </summary>
    Private Sub WriteasMesh(ByVal sOBJ As String, ByVal iSize As Integer, ByVal sSettingsFile As String)
        Dim sTemplate As String
        sTemplate = System.IO.File.ReadAllText(sOBJ)
        Dim sVertices As String = ""
        Dim sPolygons As String = ""
        Dim iLenY As Integer = 0
        Dim iEndY As Integer = (iSize - 1)
        Dim iStepY As Integer = 1
        Dim iFlipY As Integer = 0
        ' Vertices are spaced 64 units apart: column 3 of row 2 is written at X 192.000 and Y
        ' 128.000.
        Dim dCellWidth As Double = 64
        ' With iFlipY nonzero, rows run from iSize-1 down to 0 while iRows still counts from 0, so
        ' the first row read is given Y 0.
        If iFlipY Then
            iLenY = iEndY
            iEndY = 0
            iStepY = -1
        End If

        ' Heights are written relative to ORIGINZ from the settings file: a cell of 120 with
        ' ORIGINZ 100 gives z 20.000.
        Dim fY As Double = pelritoUtils.ToDouble(pelritoUtils.GetSetting("ORIGINZ", sSettingsFile, -1))
        Dim iRows As Integer = 0
        Dim iVertices As Integer = 0
        Dim fNoY As Double = 0
        Dim fNoX As Double = 0
        Dim sLine As String = ""
        Dim z As Single = 0
        For iy As Integer = iLenY To iEndY Step iStepY
            For ix As Integer = 0 To iSize - 1
                z = CSng(sHgtMatrix(ix, iy) - fY)
                fNoX = ix * dCellWidth
                fNoY = iRows * dCellWidth
                ' InvariantCulture keeps "." as the decimal separator on any machine locale, as
                ' the OBJ text format expects.
                sLine = "v  " & fNoX.ToString("0.000", CultureInfo.InvariantCulture) & " " & fNoY.ToString("0.000", CultureInfo.InvariantCulture) & " " & z.ToString("0.000", CultureInfo.InvariantCulture)
                sVertices = sVertices & sLine & System.Environment.NewLine
                iVertices = iVertices + 1
            Next
            iRows = iRows + 1
        Next
        sVertices = sVertices & "# " & iVertices & " vertices"

        Dim iTexCoords As Integer = 0
        Dim sTextures As String = ""
        For iy As Integer = iLenY To iEndY Step iStepY
            For ix As Integer = 0 To iSize - 1
                ' Texture coordinates span 0..1 across the grid: with iSize 33, column 8 gives
                ' 8/32 = 0.250.
                fNoX = ix * (1 / (iSize - 1))
                fNoY = iy * (1 / (iSize - 1))
                sLine = "vt " & fNoX.ToString("0.000", CultureInfo.InvariantCulture) & " " & fNoY.ToString("0.000", CultureInfo.InvariantCulture) & " " & "0.000"
                sTextures = sTextures & sLine & System.Environment.NewLine
                iTexCoords = iTexCoords + 1
            Next
        Next
        sTextures = sTextures & "# " & iTexCoords & " texture coords"

        Dim tris As Integer = 0
        Dim n1 As Integer = 1
        ' Each cell gets one four-corner face. OBJ indices are 1-based and each row holds iSize
        ' vertices, so n1 is the vertex at row iy-1, column ix-1.
        For iy As Integer = 1 To iSize - 1
            For ix As Integer = 1 To iSize - 1
                Dim sPoly As String
                sPoly = "f "
                ' Worked example with iSize 3, iy 1 and ix 1: n1 is 1, giving "f 4/4/1 1/1/1 2/2/1
                ' 5/5/1". Vertices and texture coordinates are listed in the same order, so one
                ' index serves both, and every corner uses normal 1.
                n1 = (iy - 1) * iSize
                n1 = n1 + ix
                sPoly = sPoly & n1 + iSize & "/" & n1 + iSize & "/1 " 'should be a group of 4
                sPoly = sPoly & n1 & "/" & n1 & "/1 "
                sPoly = sPoly & n1 + 1 & "/" & n1 + 1 & "/1 "
                sPoly = sPoly & n1 + 1 + iSize & "/" & n1 + 1 + iSize & "/1 "

                sPolygons = sPolygons & sPoly & System.Environment.NewLine
                tris = tris + 1
                n1 = n1 + 1
            Next
            n1 = n1 + 1
        Next
        sPolygons = sPolygons & "# " & tris & " polygons"


        ' The template must contain the three placeholders. String.Replace returns the text
        ' unchanged when one is absent.
        sTemplate = sTemplate.Replace("{VERTICES}", sVertices)
        sTemplate = sTemplate.Replace("{TEXTURES}", sTextures)
        sTemplate = sTemplate.Replace("{POLYGONS}", sPolygons)
        System.IO.File.WriteAllText(sOBJ, sTemplate)
    End Sub


    ''' <summary>
    ''' Setting Value above Maximum throws, which can happen because the per-line byte estimate can
    ''' overshoot the file length. In that case the bar is pinned at Maximum.
    ''' </summary>
    Private Sub SetProgress(ByVal iLen As Integer)
        Try
            Me.ProgressBar.Value = iLen
        Catch
            Me.ProgressBar.Value = Me.ProgressBar.Maximum
        End Try
    End Sub

    ''' <summary>
    ''' Relies on the caller's sentinels: the Z range starts at 9999 for the minimum and -9999 for
    ''' the maximum, so the first point sets both unless it lies outside ±9999.
    ''' </summary>
    Private Sub AdjustExtents(ByVal dX As Double, ByVal dY As Double, ByVal dZ As Double)

        If dX < dMinX Then dMinX = dX
        If dX > dMaxX Then dMaxX = dX
        If dY < dMinY Then dMinY = dY
        If dY > dMaxY Then dMaxY = dY
        If dZ < dMinZ Then dMinZ = dZ
        If dZ > dMaxZ Then dMaxZ = dZ

    End Sub

    ''' <summary>
    ''' Origin holds the minimum and Extent holds the maximum coordinate, not a width. Values are
    ''' written to three decimals with a "." decimal point, as pelritoUtils.ToDouble reads them.
    ''' </summary>
    Private Sub WriteExtentsSummary(ByVal sSummary As String, ByVal iCellsX As Integer, ByVal iCellsY As Integer, ByVal sSuffix As String)

        ' LoadXYZ passes an empty suffix. LoadSRTMXYZ passes "_" plus the file name, so each
        ' partial file keeps its own keys in the same settings file.
        pelritoUtils.SetSetting("OriginX" & sSuffix, dMinX.ToString("0.000", CultureInfo.InvariantCulture), sSummary)
        pelritoUtils.SetSetting("OriginY" & sSuffix, dMinY.ToString("0.000", CultureInfo.InvariantCulture), sSummary)
        pelritoUtils.SetSetting("OriginZ" & sSuffix, dMinZ.ToString("0.000", CultureInfo.InvariantCulture), sSummary)
        pelritoUtils.SetSetting("ExtentX" & sSuffix, dMaxX.ToString("0.000", CultureInfo.InvariantCulture), sSummary)
        pelritoUtils.SetSetting("ExtentY" & sSuffix, dMaxY.ToString("0.000", CultureInfo.InvariantCulture), sSummary)
        pelritoUtils.SetSetting("ExtentZ" & sSuffix, dMaxZ.ToString("0.000", CultureInfo.InvariantCulture), sSummary)
        pelritoUtils.SetSetting("CellsX" & sSuffix, iCellsX.ToString, sSummary)
        pelritoUtils.SetSetting("CellsY" & sSuffix, iCellsY.ToString, sSummary)

    End Sub

    ''' <summary>
    ''' Expects lines grouped by x. Consecutive lines with the same x fill one column with iy
    ''' rising, and each change of x starts the next column. For example, the lines
    ''' (5,0),(5,1),(6,0) fill cells (0,0), (0,1) and (1,0); the y values are not used for
    ''' placement.
    ''' </summary>
    Private Sub LoadXYZ(ByVal sXYZ As String, ByVal sSettingsFile As String, ByVal iSizeX As Integer, ByVal iSizeY As Integer)
        ' Progress is measured in bytes. Each line adds its length plus 2 for the CR LF line end.
        Me.ProgressBar.Maximum = CInt(pelritoUtils.GetFileLength(sXYZ))

        Dim srLines As New System.IO.StreamReader(sXYZ)

        Dim ix As Integer, iy As Integer
        Dim iOffset As Integer


        System.Windows.Forms.MessageBox.Show("start")
        iOffset = 0

        ReDim sHgtMatrix(iSizeX, iSizeY)

        Dim x As Double, y As Double, z As Double
        ' NaN equals no x, so the first line always starts column 0, even at x 0.
        Dim sNewX As Double = Double.NaN
        ix = -1
        iy = -1
        Me.dMaxZ = -9999
        Me.dMinZ = 9999
        Me.dMaxX = -9999999
        Me.dMinX = 9999999
        Me.dMaxY = -9999999
        Me.dMinY = 9999999

        Dim lst As String()
        Do
            Dim sLine As String
            sLine = srLines.ReadLine
            If sLine Is Nothing Then Exit Do

            iOffset = iOffset + sLine.Length + 2
            SetProgress(iOffset)

            ' Each line needs at least three comma-separated fields, or the index below throws.
            lst = sLine.Split(CChar(","))
            x = pelritoUtils.ToDouble(lst(0))
            y = pelritoUtils.ToDouble(lst(1))
            z = pelritoUtils.ToDouble(lst(2))
            AdjustExtents(x, y, z)
            If x <> sNewX Then
                ix = ix + 1
                iy = 0
            End If
            ' The bounds equal the ReDim upper bounds, so those indices are valid. Points beyond
            ' them are dropped but still count toward the extents.
            If ix <= iSizeX And iy <= iSizeY Then
                sHgtMatrix(ix, iy) = CSng(z)
            End If

            iy = iy + 1

            sNewX = x
        Loop
        srLines.Close()
        ' CellsX and CellsY record the sizes passed in, not the number of points read.
        WriteExtentsSummary(sSettingsFile, iSizeX, iSizeY, "")

        ' After the loop, ix is the last column index and iy is the number of rows in the last
        ' column.
        System.Windows.Forms.MessageBox.Show("Done" & ix & "x" & iy)

        ProgressBar.Visible = False
    End Sub

    ''' <summary>
    ''' Makes two passes over the file. The first finds the extents, which are needed because the
    ''' second places each sample at cell ((x-minX)/63.6, (y-minY)/63.6), rounded by CInt to the
    ''' nearest value with halves going to even. For example, x = minX+127.2 gives column 2, and x =
    ''' minX+95.4 gives 1.5, which rounds to 2.
    ''' </summary>
    Private Sub LoadSRTMXYZ(ByVal sXYZ As String, ByVal sSettingsFile As String, ByVal iSize As Integer)
        ProgressBar.Maximum = CInt(pelritoUtils.GetFileLength(sXYZ))

        Dim srLines As New System.IO.StreamReader(sXYZ)
        Dim iOffset As Integer

        iOffset = 0

        ReDim sHgtMatrix(iSize, iSize)

        Dim x As Double, y As Double, z As Double
        Dim ix As Integer = -1
        Dim iy As Integer = -1
        Me.dMaxZ = -9999
        Me.dMinZ = 9999
        Me.dMaxX = -9999999
        Me.dMinX = 9999999
        Me.dMaxY = -9999999
        Me.dMinY = 9999999

        Dim fCellSize As Double
        ' Grid spacing in the same units as x and y. CarveDTM uses the same value.
        fCellSize = 63.6
        'scan for extents

        Dim srXYZ As New System.IO.StreamReader(sXYZ)
        Do
            Dim sLine As String
            sLine = srXYZ.ReadLine
            If sLine Is Nothing Then Exit Do
            Dim lst As String()
            lst = sLine.Split(CChar(","))
            x = pelritoUtils.ToDouble(lst(0))
            y = pelritoUtils.ToDouble(lst(1))
            z = pelritoUtils.ToDouble(lst(2))
            AdjustExtents(x, y, z)
        Loop
        srXYZ.Close()


        Do
            Dim sLine As String
            sLine = srLines.ReadLine
            If sLine Is Nothing Then Exit Do

            iOffset = iOffset + sLine.Length + 2
            SetProgress(iOffset)

            Dim lst2 As String()
            lst2 = sLine.Split(CChar(","))
            x = pelritoUtils.ToDouble(lst2(0))
            y = pelritoUtils.ToDouble(lst2(1))
            z = pelritoUtils.ToDouble(lst2(2))
            iy = CInt((y - Me.dMinY) / fCellSize)
            ix = CInt((x - Me.dMinX) / fCellSize)

            ' Indices cannot be negative because the first pass makes every x and y at least the
            ' minimum. Indices above iSize are dropped.
            If ix <= iSize And iy <= iSize Then
                sHgtMatrix(ix, iy) = CSng(z)
            End If

        Loop
        srLines.Close()

        ' For example, SRTM1x2.XYZ stores keys such as OriginX_SRTM1x2.
        WriteExtentsSummary(sSettingsFile, iSize, iSize, "_" & System.IO.Path.GetFileNameWithoutExtension(sXYZ))

        ProgressBar.Visible = False
    End Sub

    ''' <summary>
    ''' Copies to sSmall only the lines whose column and row indices are both even, using the same x
    ''' grouping as LoadXYZ. A 5 by 5 grid becomes 3 by 3, and kept lines are written unchanged.
    ''' </summary>
    Sub SimplifyXYZ(ByVal sFull As String, ByVal sSmall As String)
        ProgressBar.Maximum = CInt(pelritoUtils.GetFileLength(sFull))
        Dim srFull As New System.IO.StreamReader(sFull)
        Dim swSmall As New System.IO.StreamWriter(sSmall)

        System.Windows.Forms.MessageBox.Show("start")
        Dim iOffset As Integer = 0
        Dim sNewX As Double = Double.NaN
        Dim ix As Integer = -1
        Dim iy As Integer = -1

        Do
            Dim sLine As String
            sLine = srFull.ReadLine
            If sLine Is Nothing Then Exit Do

            iOffset = iOffset + sLine.Length + 2
            SetProgress(iOffset)

            Dim x As Double
            Dim lst As String()
            lst = sLine.Split(CChar(","))
            x = pelritoUtils.ToDouble(lst(0))

            If x <> sNewX Then
                ix = ix + 1
                iy = 0
            End If
            If (pelritoUtils.isOdd(iy) = False) And (pelritoUtils.isOdd(ix) = False) Then
                swSmall.WriteLine(sLine)
            End If
            iy = iy + 1

            sNewX = x
        Loop
        srFull.Close()
        swSmall.Close()

        System.Windows.Forms.MessageBox.Show("Done" & iy & "x" & ix)


        Return
    End Sub
    ''' <summary>
    ''' Sets interior cells 1..iTerRes-1 on both axes to 50 below ORIGINZ and leaves the outer ring
    ''' at indices 0 and iTerRes as loaded. Since WriteasMesh subtracts ORIGINZ, interior vertices
    ''' come out at z -50.000.
    ''' </summary>
    Private Sub FlattenMiddle(ByVal sSettingsFile As String, ByVal iTerRes As Integer)
        Dim dSeaLevel As Double
        dSeaLevel = pelritoUtils.ToDouble(pelritoUtils.GetSetting("ORIGINZ", sSettingsFile, -1))

        For iy As Integer = 1 To iTerRes - 1
            For ix As Integer = 1 To iTerRes - 1
                sHgtMatrix(ix, iy) = CSng(dSeaLevel - 50)
            Next
        Next
        Return
    End Sub
    ''' <summary>
    ''' The grid has iTerRes+1 points per side. For example, iTerRes 32 needs PlaneMesh33.OBJ, which
    ''' is copied next to the XYZ file as .obj and then filled.
    ''' </summary>
    Public Function GenerateTerrainMesh(ByVal sXYZ As String, ByVal sResourcesFolder As String, ByVal sSettingsFile As String, ByVal iTerRes As Integer) As Boolean
        Dim sOBJ As String
        sOBJ = System.IO.Path.ChangeExtension(sXYZ, ".obj")
        Dim iSize As Integer
        iSize = iTerRes + 1
        Dim sTemplate As String
        sTemplate = sResourcesFolder & "\PlaneMesh" & iSize & ".OBJ"
        If System.IO.File.Exists(sTemplate) = False Then
            System.Windows.Forms.MessageBox.Show("Template Not Found:" & sTemplate)
            Return False
        End If

        pelritoUtils.CopyFile(sTemplate, sOBJ)
        LoadSRTMXYZ(sXYZ, sSettingsFile, iSize)
        ' CarveDTM names its middle section of five SRTM2x2.XYZ, and such files get a flattened
        ' interior.
        If sXYZ.Contains("2x2") Then
            FlattenMiddle(sSettingsFile, iTerRes)
        End If
        WriteasMesh(sOBJ, iSize, sSettingsFile)
        Return True
    End Function

    ''' <summary>
    ''' Resolution-named templates are used here. Each loader gets the resolution minus 1 as its
    ''' bound, so the matrix holds exactly the resolution's cells, as WriteasTIF reads them.
    ''' </summary>
    Public Function GenerateTerrainTIF(ByVal sXYZ As String, ByVal sResourcesFolder As String, ByVal sSettingsFile As String, ByVal iTerResX As Integer, ByVal iTerResY As Integer, ByVal bIsSRTM As Boolean) As Boolean
        Dim sTIF As String
        sTIF = System.IO.Path.ChangeExtension(sXYZ, ".TIF")
        Dim sTemplate As String
        sTemplate = ""
        If iTerResX = iTerResY Then
            sTemplate = sResourcesFolder & "\ElevationTemplate" & iTerResX & ".TIF"
        Else
            sTemplate = sResourcesFolder & "\ElevationTemplate" & iTerResX & "x" & iTerResY & ".TIF"
        End If
        If System.IO.File.Exists(sTemplate) = False Then
            System.Windows.Forms.MessageBox.Show("Template Not Found:" & sTemplate)
            Return False
        End If

        pelritoUtils.CopyFile(sTemplate, sTIF)
        If bIsSRTM = True Then
            ' The SRTM loader builds a square grid from the X resolution only.
            LoadSRTMXYZ(sXYZ, sSettingsFile, iTerResX - 1)
        Else
            LoadXYZ(sXYZ, sSettingsFile, iTerResX - 1, iTerResY - 1)
        End If

        WriteasTIF(sTIF, iTerResX, iTerResY)
        ' A Bitmap built from a file keeps that file locked while the image exists, so the preview
        ' is a copy and the next build can copy the template over the TIF.
        Try
            Using bmpTIF As New System.Drawing.Bitmap(sTIF)
                picPreview.Image = New System.Drawing.Bitmap(bmpTIF)
            End Using
            picPreview.Visible = True
        Catch ex As ArgumentException
            ' libgdiplus cannot decode a 32-bit float TIFF: the job goes on without the preview.
        End Try
        pelritoUtils.pauseForSecs(1)
        Return True
    End Function

    Private Sub picPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picPreview.Click

    End Sub

    Private Sub ProgressBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgressBar.Click

    End Sub

    Private Sub DeleteAllPartials(ByVal sRootCSV As String)
        ' Clears all 36 names SRTM0x0 to SRTM5x5. The carving methods append to these files, so
        ' lines left from an earlier run would otherwise remain.
        For ix As Integer = 0 To 5
            For iy As Integer = 0 To 5
                pelritoUtils.DeleteFile(sRootCSV & "\SRTM" & ix & "x" & iy & ".XYZ")
            Next
        Next
    End Sub

    ''' <summary>
    ''' Sorts each point into a 5 by 5 band grid around the course box from the settings file. Band
    ''' 3 is inside the box, bands 2 and 4 are within 2049 units on either side, and bands 1 and 5
    ''' are beyond that. In Y, band 2 is above the extent and band 4 is below the origin. For
    ''' example, x = originX - 3000 gives iNoX 1.
    ''' </summary>
    Public Function CarveDTMattempt1(ByVal sXYZ As String, ByVal sCourseSettings As String)
        'create quads in a grid around centre box.
        Dim x As Double, y As Double, z As Double

        Dim fOriginX As Double = pelritoUtils.ToDouble(pelritoUtils.GetSetting("ORIGINX", sCourseSettings, -1))
        Dim fOriginY As Double = pelritoUtils.ToDouble(pelritoUtils.GetSetting("ORIGINY", sCourseSettings, -1))
        Dim fExtentX As Double = pelritoUtils.ToDouble(pelritoUtils.GetSetting("EXTENTX", sCourseSettings, -1))
        Dim fExtentY As Double = pelritoUtils.ToDouble(pelritoUtils.GetSetting("EXTENTY", sCourseSettings, -1))

        ProgressBar.Maximum = CInt(pelritoUtils.GetFileLength(sXYZ))

        Dim iOffset As Integer
        Dim sr1 As New System.IO.StreamReader(sXYZ)

        System.Windows.Forms.MessageBox.Show("start")
        iOffset = 0

        Dim sFolder As String
        sFolder = System.IO.Path.GetDirectoryName(sXYZ) & "\PartialSRTMs"
        System.IO.Directory.CreateDirectory(sFolder)
        DeleteAllPartials(sFolder)

        Do
            Dim sLine As String
            sLine = sr1.ReadLine()
            If sLine Is Nothing Then Exit Do

            iOffset = iOffset + sLine.Length + 2
            SetProgress(iOffset)

            Dim lst As String()
            lst = sLine.Split(CChar(","))
            x = pelritoUtils.ToDouble(lst(0))
            y = pelritoUtils.ToDouble(lst(1))
            z = pelritoUtils.ToDouble(lst(2))
            Dim iNoX As Integer, iNoY As Integer
            iNoX = 3
            iNoY = 3
            If x <= fOriginX Then
                iNoX = 2
                If fOriginX - x > 2049 Then
                    iNoX = 1
                End If
            End If
            If x >= fExtentX Then
                iNoX = 4
                If x - fExtentX > 2049 Then
                    iNoX = 5
                End If
            End If
            If y >= fExtentY Then
                iNoY = 2
                If y - fExtentY > 2049 Then
                    iNoY = 1
                End If
            End If
            If y <= fOriginY Then
                iNoY = 4
                If fOriginY - y > 2049 Then
                    iNoY = 5
                End If
            End If


            ' Points inside the box on both axes (band 3 by 3) are not written.
            If iNoX <> 3 Or iNoY <> 3 Then
                Dim sPartial As String
                sPartial = sFolder & "\SRTM" & iNoX & "x" & iNoY & ".XYZ"
                ' The file is opened in append mode for each line, so points accumulate in their
                ' partial file across the loop.
                Dim sw As New System.IO.StreamWriter(sPartial, True)
                sw.WriteLine(sLine)
                sw.Close()
            End If

        Loop

        sr1.Close()
        System.Windows.Forms.MessageBox.Show("Done")

        ProgressBar.Visible = False
        Return True
    End Function

    ''' <summary>
    ''' Finds the extents in a first pass. It then maps each point to a 63.6-unit cell counted from
    ''' minX in x and down from maxY in y, and appends the point to each of the 5 by 5 sections of
    ''' 32 cells that contains it.
    ''' </summary>
    Public Function CarveDTM(ByVal sXYZ As String, ByVal sCourseSettings As String)

        Dim x As Double, y As Double, dy As Double, z As Double

        Dim fOriginX As Double = pelritoUtils.ToDouble(pelritoUtils.GetSetting("ORIGINX", sCourseSettings, -1))
        Dim fOriginY As Double = pelritoUtils.ToDouble(pelritoUtils.GetSetting("ORIGINY", sCourseSettings, -1))
        Dim fExtentX As Double = pelritoUtils.ToDouble(pelritoUtils.GetSetting("EXTENTX", sCourseSettings, -1))
        Dim fExtentY As Double = pelritoUtils.ToDouble(pelritoUtils.GetSetting("EXTENTY", sCourseSettings, -1))

        'at 0.1 degree intervals it gets to 160km.
        dy = (fExtentX - fOriginX) / 161
        ' The same spacing as fCellSize in LoadSRTMXYZ, so reloaded partial files fall on that
        ' grid.
        dy = 63.6
        System.Windows.Forms.MessageBox.Show("start")
        Dim iOffset As Integer = 0

        Dim sFolder As String
        sFolder = System.IO.Path.GetDirectoryName(sXYZ) & "\PartialSRTMs"
        System.IO.Directory.CreateDirectory(sFolder)
        DeleteAllPartials(sFolder)

        Dim sr1 As New System.IO.StreamReader(sXYZ)
        ProgressBar.Maximum = CInt(pelritoUtils.GetFileLength(sXYZ))

        Me.dMaxZ = -9999
        Me.dMinZ = 9999
        Me.dMaxX = -9999999
        Me.dMinX = 9999999
        Me.dMaxY = -9999999
        Me.dMinY = 9999999

        Do
            Dim sLine As String
            sLine = sr1.ReadLine
            If sLine Is Nothing Then Exit Do
            Dim lst2 As String()
            lst2 = sLine.Split(CChar(","))
            x = pelritoUtils.ToDouble(lst2(0))
            y = pelritoUtils.ToDouble(lst2(1))
            z = pelritoUtils.ToDouble(lst2(2))
            AdjustExtents(x, y, z)
        Loop
        sr1.Close()

        Dim sr2 As New System.IO.StreamReader(sXYZ)
        Dim iy As Integer = 0
        Dim ix As Integer = 0

        Dim iSize As Integer
        iSize = 32
        Dim iSections As Integer
        iSections = 5

        Do
            Dim sLine As String
            sLine = sr2.ReadLine
            If sLine Is Nothing Then Exit Do

            iOffset = iOffset + sLine.Length + 2
            SetProgress(iOffset)

            Dim lst As String()
            lst = sLine.Split(CChar(","))
            x = pelritoUtils.ToDouble(lst(0))
            y = pelritoUtils.ToDouble(lst(1))
            z = pelritoUtils.ToDouble(lst(2))

            ' Counting from maxY puts the highest y values in section row 0. For example, y = maxY
            ' - 2035.2 gives iy 32.
            iy = CInt((Me.dMaxY - y) / dy)
            ix = CInt((x - Me.dMinX) / dy)
            For m As Integer = 0 To iSections - 1
                ' Both bounds are inclusive, so cell 32 falls in sections 0 and 1. Neighbouring
                ' sections share an edge line, and each gets 33 points per side. Cells beyond 160
                ' match no section and are dropped.
                If iy >= (m * iSize) And iy <= ((m + 1) * iSize) Then
                    For n As Integer = 0 To iSections - 1
                        If ix >= (n * iSize) And ix <= ((n + 1) * iSize) Then
                            Dim sFile As String
                            sFile = sFolder & "\SRTM" & n & "x" & m & ".XYZ"
                            Dim sw As New System.IO.StreamWriter(sFile, True)
                            sw.WriteLine(sLine)
                            sw.Close()

                        End If
                    Next
                End If
            Next
        Loop


        sr2.Close()
        System.Windows.Forms.MessageBox.Show("Done")
        ProgressBar.Visible = False
        Return True

    End Function

End Class
