' Stand-in for the engine's converter tools, terrain_x64.exe and meshimport_x64.exe (the same
' program under both names; the engine is not rebuilt here). Called with "-o" it is the terrain
' tool and writes the file named after -o; otherwise it is the mesh importer and writes a .mesh
' beside the OBJ it is given. Each output holds the command line it was made from.
Module Program

    Sub Main(ByVal args() As String)
        Dim ndx As Integer = Array.IndexOf(args, "-o")
        Dim sOutput As String
        If ndx >= 0 Then
            sOutput = args(ndx + 1)
        Else
            sOutput = IO.Path.ChangeExtension(args(0), ".mesh")
        End If
        IO.File.WriteAllText(sOutput, String.Join(" ", args) & Environment.NewLine)
    End Sub

End Module
