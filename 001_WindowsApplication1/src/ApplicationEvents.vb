Namespace My
    ''' <summary>
    ''' Starts Course Builder through the Visual Basic application model, so that Magick.NET's
    ''' native library is loaded before Windows Forms loads its drawing library.
    ''' </summary>
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = New Form1
        End Sub

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Unigine.Image.LoadNativeLibrary()
        End Sub
    End Class
End Namespace
