' Stand-in for the ball-tracking device's server, which can't be had here. It listens on
' localhost at the port given and answers from the JSON files in the folder given:
'   /bays            bays.json
'   /targets         targets.json
'   /poll            the shot_id and is_final of each shot_<id>.json in the folder
'   /shot?shot_id=N  shot_N.json, with its points
' Usage: ProTracerServer.exe PORT FOLDER
Public Module Program

    Sub Main(ByVal args() As String)
        StartListening(CInt(args(0)), args(1))
        Console.WriteLine("Serving " & args(1) & " on http://localhost:" & args(0))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Starts answering on a background thread; Stop on the listener ends it.
    ''' </summary>
    Public Function StartListening(ByVal iPort As Integer, ByVal sFolder As String) As HttpListener
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://localhost:" & iPort & "/")
        listener.Start()
        Dim worker As New Threading.Thread(Sub()
                                               Try
                                                   Do
                                                       Answer(listener.GetContext(), sFolder)
                                                   Loop
                                               Catch ex As Exception When Not listener.IsListening
                                               End Try
                                           End Sub)
        worker.IsBackground = True
        worker.Start()
        Return listener
    End Function

    Private Sub Answer(ByVal context As HttpListenerContext, ByVal sFolder As String)
        Dim sBody As String = Nothing
        Select Case context.Request.Url.AbsolutePath
            Case "/bays"
                sBody = ReadIfThere(Path.Combine(sFolder, "bays.json"))
            Case "/targets"
                sBody = ReadIfThere(Path.Combine(sFolder, "targets.json"))
            Case "/shot"
                sBody = ReadIfThere(Path.Combine(sFolder, "shot_" & context.Request.QueryString("shot_id") & ".json"))
            Case "/poll"
                sBody = PollAnswer(sFolder)
        End Select
        context.Response.StatusCode = If(sBody Is Nothing, 404, 200)
        Dim bytes() As Byte = Text.Encoding.UTF8.GetBytes(If(sBody, ""))
        context.Response.ContentType = "application/json"
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

    Private Function ReadIfThere(ByVal sFile As String) As String
        If File.Exists(sFile) Then Return File.ReadAllText(sFile)
        Return Nothing
    End Function

    ''' <summary>
    ''' The folder's shots in shot_id order, each as its id and whether it is final.
    ''' </summary>
    Private Function PollAnswer(ByVal sFolder As String) As String
        Dim shots As New List(Of String)
        Dim files = Directory.GetFiles(sFolder, "shot_*.json").OrderBy(Function(f) Val(Path.GetFileNameWithoutExtension(f).Substring(5)))
        For Each sFile In files
            Dim sId As String = Path.GetFileNameWithoutExtension(sFile).Substring(5)
            Dim bFinal As Boolean = Text.RegularExpressions.Regex.IsMatch(File.ReadAllText(sFile), """is_final""\s*:\s*true")
            shots.Add("{""shot_id"":" & sId & ",""is_final"":" & bFinal.ToString.ToLower & "}")
        Next
        Return "{""shots"":[" & String.Join(",", shots) & "]}"
    End Function

End Module
