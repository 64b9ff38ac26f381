Imports System.Runtime.InteropServices

''' <summary>
''' What the tests need to drive the tools' windows as a person would, under Mono.
''' </summary>
Public Module Ui

    <DllImport("__Internal")>
    Private Function mono_runtime_set_main_args(ByVal argc As Integer, ByVal argv() As String) As Integer
    End Function

    ''' <summary>
    ''' Makes the command line that the program reads (Command()) this program and these arguments.
    ''' </summary>
    Public Sub SetCommandLine(ByVal ParamArray args() As String)
        Dim argv As New List(Of String) From {"program.exe"}
        argv.AddRange(args)
        mono_runtime_set_main_args(argv.Count, argv.ToArray)
    End Sub

    ''' <summary>
    ''' A path in this repository, found from the test's folder.
    ''' </summary>
    Public Function RepoPath(ByVal ParamArray parts() As String) As String
        Dim sRepo As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.File.Exists(IO.Path.Combine(sRepo, "Tools.slnx"))
            sRepo = IO.Path.GetDirectoryName(sRepo.TrimEnd("/"c))
        Loop
        Return IO.Path.Combine({sRepo}.Concat(parts).ToArray)
    End Function

    Public Sub ClickLink(ByVal lnk As LinkLabel)
        Raise(lnk, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(lnk.Links(0)))
    End Sub

    ''' <summary>
    ''' Raises a control's event through its protected On... method, as a person's action would.
    ''' </summary>
    Public Sub Raise(ByVal target As Object, ByVal sOnMethod As String, Optional ByVal args As EventArgs = Nothing)
        Dim method = target.GetType.GetMethod(sOnMethod, BindingFlags.NonPublic Or BindingFlags.Instance)
        Try
            method.Invoke(target, New Object() {If(args, EventArgs.Empty)})
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Sub

    ''' <summary>
    ''' A step taken as a person whose numbers have a decimal comma would take it.
    ''' </summary>
    Public Sub WithDecimalComma(ByVal action As Action)
        Dim previous As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            action()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = previous
        End Try
    End Sub

    ''' <summary>
    ''' A private member of a window, such as a control or a handler, by name.
    ''' </summary>
    Public Function Member(ByVal target As Object, ByVal sName As String) As Object
        Dim field = target.GetType.GetField(sName, BindingFlags.NonPublic Or BindingFlags.Instance)
        If field IsNot Nothing Then Return field.GetValue(target)
        Return target.GetType.GetProperty(sName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(target)
    End Function

    Public Sub CallPrivate(ByVal target As Object, ByVal sName As String, ByVal ParamArray args() As Object)
        Try
            target.GetType.GetMethod(sName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Sub

End Module

''' <summary>
''' While it lives, answers each modal dialog that opens: a message box is noted and closed; a
''' dialog with a text box takes the next answer and OK, or Cancel where the answer is Nothing.
''' </summary>
Public Class DialogAnswerer
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Queue(Of String)
    Private WithEvents _timer As New Timer With {.Interval = 50, .Enabled = True}

    Private Sub _timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
        For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not oForm.Visible OrElse Not oForm.Modal OrElse oForm.DialogResult <> DialogResult.None Then Continue For
            Dim textField = oForm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim txtInput = oForm.Controls.OfType(Of TextBox).FirstOrDefault
            If textField IsNot Nothing Then
                Messages.Add(CStr(textField.GetValue(oForm)))
                oForm.DialogResult = DialogResult.OK
            ElseIf txtInput IsNot Nothing Then
                Dim sAnswer As String = If(Answers.Count > 0, Answers.Dequeue, Nothing)
                If sAnswer Is Nothing Then
                    oForm.DialogResult = DialogResult.Cancel
                Else
                    txtInput.Text = sAnswer
                    oForm.DialogResult = DialogResult.OK
                End If
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
    End Sub
End Class
