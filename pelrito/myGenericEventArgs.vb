''' <summary>
''' What a tool window raises through myGenericEvent: a function number and its parameter text.
''' </summary>
Public Class myGenericEventArgs
    Inherits EventArgs

    Public iFunction As Integer
    Public sParams As String = ""
End Class
