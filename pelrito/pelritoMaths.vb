''' <summary>
''' Converts degrees to radians by multiplying by pi over 180.
''' </summary>
Public Module pelritoMaths

    Public Function asRads(ByVal dDegrees As Double) As Double
        Return dDegrees * Math.PI / 180.0
    End Function

End Module
