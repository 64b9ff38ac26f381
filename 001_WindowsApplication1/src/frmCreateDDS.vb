''' <summary>
''' Cuts a course's aerial JPG, or its SRTM JPG, into an x by y grid of DDS tiles, showing progress
''' in a label. Each public function stores the course root and name in the shared fields and then
''' calls its loader. The loader builds its paths from those fields, so they must be set first. Each
''' loader converts the image and resizes it to a whole multiple of the tile size. It then copies
''' out each tile, adds mipmaps and saves it.
''' </summary>
Public Class frmCreateDDS
    ''' <summary>
    ''' Set by both public functions and read by both loaders to form the RAWDATA input path and the
    ''' data output folders.
    ''' </summary>
    Dim _sCourseRootPath As String = ""
    Dim _sCourseName As String = ""

    Private Sub SetProgressMessage(ByVal sMSG As String)
        lblProgress.Text = sMSG
        ' Refreshes at once so the text appears while long image work runs on the same thread.
        lblProgress.Refresh()
        pauseForSecs(0.1)
    End Sub

    Private Sub LoadAerial(ByVal x As Integer, ByVal y As Integer)
        Dim sOutputFolder As String
        Dim sAerialImageFile As String
        Dim sCourseGrainImageFile As String

        sOutputFolder = _sCourseRootPath & "\data\Tiles"
        System.IO.Directory.CreateDirectory(sOutputFolder)

        sCourseGrainImageFile = sOutputFolder & "\CourseGrain.dds"

        sAerialImageFile = _sCourseRootPath & "\RAWDATA\Aerial\" & _sCourseName & ".JPG"
        ' A missing source only shows a message and returns, so no tiles or grain image are
        ' written.
        If Not IO.File.Exists(sAerialImageFile) Then
            MessageBox.Show("Not Found" & sAerialImageFile)
            Exit Sub
        End If

        SetProgressMessage("Loading Image")
        Dim imgAerial As Unigine.Image
        imgAerial = Unigine.Image.create()
        imgAerial.load(sAerialImageFile)

        SetProgressMessage("Flipping Image")
        imgAerial.flipY()
        imgAerial.convertToFormat(2)

        SetProgressMessage("Resizing Image")
        Dim iTileSize As Integer = 1024
        ' Resizing to exact multiples of 1024 makes each tile 1024 square: x=3, y=2 gives 3072 by
        ' 2048, and both divisions below give 1024.
        imgAerial.resize(iTileSize * x, iTileSize * y, 1)
        Dim iImageTileHeight As Integer = imgAerial.getHeight(0) / y
        Dim iImageTileWidth As Integer = imgAerial.getWidth(0) / x

        Dim imgTile As Unigine.Image = Unigine.Image.create()
        SetProgressMessage("Carving Image")
        For xt As Integer = 0 To x - 1
            For yt As Integer = 0 To y - 1
                ' Two-digit column then row, e.g. xt=2, yt=1 gives 02x01.dds.
                Dim sTileName As String = xt.ToString("00") & "x" & yt.ToString("00")
                Dim sOutputTileImageFile As String = sOutputFolder & "\" & sTileName & ".dds"
                DeleteFile(sOutputTileImageFile)
                SetProgressMessage("Creating " & sTileName)
                imgTile.create2D(iImageTileWidth, iImageTileHeight, 2, 1)
                ' Source offset is (width*xt, height*yt), so 02x01 in the 3x2 example is copied
                ' from (2048, 1024).
                imgTile.copy(imgAerial, 0, 0, iImageTileWidth * xt, iImageTileHeight * yt, iImageTileWidth, iImageTileHeight, 0)
                imgTile.createMipmaps(1, 1.0F)
                imgTile.save(sOutputTileImageFile, 0.85F)
                ' Clearing the reused tile and collecting after each save keeps memory from
                ' growing with tile count.
                imgTile.clear()
                GC.Collect()
            Next
        Next
        ' Comes after the loop because it shrinks the source image that the tile copies read from.
        imgAerial.resize(512, 512, 1)
        imgAerial.save(sCourseGrainImageFile, 0.85F)
        GC.Collect()
    End Sub

    Public Function CreateDDSMatrix(ByVal sDataFolder As String, ByVal sCourseName As String, ByVal x As Integer, ByVal y As Integer) As Boolean
        _sCourseRootPath = sDataFolder
        _sCourseName = sCourseName
        LoadAerial(x, y)
        ' Returns True whenever LoadAerial returns, including after the not-found message.
        Return True
    End Function

#Region "SRTM"

    Private Sub LoadSRTMAerial(ByVal x As Integer, ByVal y As Integer)
        Dim sOutputFolder As String
        Dim sSRTMAerialImageFile As String

        sOutputFolder = _sCourseRootPath & "\data\SRTM_Tiles"
        System.IO.Directory.CreateDirectory(sOutputFolder)

        sSRTMAerialImageFile = _sCourseRootPath & "\RAWDATA\Aerial\" & _sCourseName & "_SRTM.JPG"
        If Not IO.File.Exists(sSRTMAerialImageFile) Then
            MessageBox.Show("Not Found" & sSRTMAerialImageFile)
            Exit Sub
        End If

        SetProgressMessage("Loading Image")
        Dim imgAerial As Unigine.Image
        imgAerial = Unigine.Image.create()
        imgAerial.load(sSRTMAerialImageFile)
        imgAerial.convertToFormat(2)

        Dim iAerialTileSize As Integer = 512
        ' SRTM tiles are 512 square, and this image is not flipped as in LoadAerial.
        imgAerial.resize(iAerialTileSize * x, iAerialTileSize * y, 1)

        Dim iImageTileHeight As Integer = imgAerial.getHeight(0) / y
        Dim iImageTileWidth As Integer = imgAerial.getWidth(0) / x

        Dim imgTile As Unigine.Image = Unigine.Image.create()
        For xt As Integer = 0 To x - 1
            For yt As Integer = 0 To y - 1
                ' Digits are not padded, so xt=1, yt=3 gives SRTM1x3.
                Dim sTileName As String = "SRTM" & xt.ToString("0") & "x" & yt.ToString("0")
                Dim sOutputTileImageFile As String = sOutputFolder & "\" & sTileName & ".dds"
                DeleteFile(sOutputTileImageFile)

                SetProgressMessage("Creating " & sTileName)

                imgTile.create2D(iImageTileWidth, iImageTileHeight, 2, 1)
                imgTile.copy(imgAerial, 0, 0, iImageTileWidth * xt, iImageTileHeight * yt, iImageTileWidth, iImageTileHeight, 0)
                imgTile.createMipmaps(1, 1.0F)
                imgTile.save(sOutputTileImageFile, 0.85F) 'dds
                ' The same tile is also written as a JPG next to the DDS.
                imgTile.save(IO.Path.ChangeExtension(sOutputTileImageFile, ".JPG"), 0.85F) 'For DEM later
                imgTile.clear()
                GC.Collect()
            Next
        Next
    End Sub

    Public Function CreateSRTMDDSMatrix(ByVal sDataFolder As String, ByVal sCourseName As String, ByVal x As Integer, ByVal y As Integer) As Boolean
        _sCourseRootPath = sDataFolder
        _sCourseName = sCourseName
        LoadSRTMAerial(x, y)
        Return True
    End Function

#End Region

    Private Sub frmCreateDDS_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

End Class
