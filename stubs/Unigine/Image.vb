' Stand-in for the engine's Image class (the engine is not rebuilt here): only the members that
' Course Builder's frmCreateDDS calls, each handing the real work on to Magick.NET.

''' <summary>
''' One image in memory. The engine takes Windows paths; Magick.NET gets them with this
''' machine's separator.
''' </summary>
Public Class Image
    Private _image As MagickImage
    Private _bMipmaps As Boolean

    <Runtime.InteropServices.DllImport("libdl.so.2")>
    Private Shared Function dlopen(ByVal sFile As String, ByVal iFlags As Integer) As IntPtr
    End Function

    Shared Sub New()
        LoadNativeLibrary()
    End Sub

    ''' <summary>
    ''' On Linux, Magick.NET's native library carries its own GLib object system, which clashes
    ''' with the one that Windows Forms' drawing library has loaded, unless the library binds its
    ''' own symbols first (RTLD_NOW | RTLD_DEEPBIND). Loaded so once, Magick.NET then finds it
    ''' loaded. A process that shows windows calls it before any other use of Magick.NET. The file
    ''' is the one for this machine's architecture (x64 or arm64).
    ''' </summary>
    Public Shared Sub LoadNativeLibrary()
        Dim sLibrary As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(MagickImage).Assembly.Location), "libMagick.Native-Q8-" & Runtime.InteropServices.RuntimeInformation.ProcessArchitecture.ToString.ToLowerInvariant & ".dll.so")
        If IO.File.Exists(sLibrary) Then dlopen(sLibrary, 2 Or 8)
    End Sub

    Public Shared Function create() As Image
        Return New Image
    End Function

    Private Shared Function LocalPath(ByVal sPath As String) As String
        Return sPath.Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Function

    Public Function load(ByVal sFile As String) As Boolean
        _image = New MagickImage(LocalPath(sFile))
        Return True
    End Function

    Public Sub flipY()
        _image.Flip()
    End Sub

    ''' <summary>
    ''' Format 2 is 8-bit RGB.
    ''' </summary>
    Public Sub convertToFormat(ByVal iFormat As Integer)
        _image.Alpha(AlphaAction.Off)
        _image.Depth = 8
    End Sub

    Public Function getWidth(ByVal iLevel As Integer) As Integer
        Return CInt(_image.Width)
    End Function

    Public Function getHeight(ByVal iLevel As Integer) As Integer
        Return CInt(_image.Height)
    End Function

    Public Sub resize(ByVal iWidth As Integer, ByVal iHeight As Integer, ByVal iFilter As Integer)
        _image.Resize(New MagickGeometry(CUInt(iWidth), CUInt(iHeight)) With {.IgnoreAspectRatio = True})
    End Sub

    Public Sub create2D(ByVal iWidth As Integer, ByVal iHeight As Integer, ByVal iFormat As Integer, ByVal iFlags As Integer)
        _image = New MagickImage(MagickColors.Black, CUInt(iWidth), CUInt(iHeight))
        _bMipmaps = False
        convertToFormat(iFormat)
    End Sub

    ''' <summary>
    ''' Copies the source's (iSrcX, iSrcY) rectangle of iWidth by iHeight to (iDestX, iDestY).
    ''' </summary>
    Public Sub copy(ByVal src As Image, ByVal iDestX As Integer, ByVal iDestY As Integer, ByVal iSrcX As Integer, ByVal iSrcY As Integer, ByVal iWidth As Integer, ByVal iHeight As Integer, ByVal iFlags As Integer)
        Using part As IMagickImage(Of Byte) = src._image.CloneArea(iSrcX, iSrcY, CUInt(iWidth), CUInt(iHeight))
            _image.Composite(part, iDestX, iDestY, CompositeOperator.Copy)
        End Using
    End Sub

    Public Sub createMipmaps(ByVal iFilter As Integer, ByVal fGamma As Single)
        _bMipmaps = True
    End Sub

    ''' <summary>
    ''' The format follows the extension; fQuality (0..1) sets the JPG quality.
    ''' </summary>
    Public Function save(ByVal sFile As String, ByVal fQuality As Single) As Boolean
        _image.Quality = CUInt(fQuality * 100)
        If Not _bMipmaps Then _image.Settings.SetDefine(MagickFormat.Dds, "mipmaps", "0")
        _image.Write(LocalPath(sFile))
        Return True
    End Function

    Public Sub clear()
        _image.Dispose()
        _image = Nothing
    End Sub
End Class
