Module Rotation

    ''' <summary>
    ''' Turns the point (dbl_X, dbl_Y) about (dbl_X0, dbl_Y0) by dblAngle degrees anticlockwise and
    ''' writes the result back into dbl_X and dbl_Y.
    ''' </summary>
    Public Sub MojiRotation(ByVal dbl_X0 As Double, ByVal dbl_Y0 As Double, ByRef dbl_X As Double, ByRef dbl_Y As Double, ByVal dblAngle As Double)
        Dim dblCos As Double = Math.Cos(dblAngle * Math.PI / 180)
        Dim dblSin As Double = Math.Sin(dblAngle * Math.PI / 180)
        Dim dblDX As Double = dbl_X - dbl_X0
        Dim dblDY As Double = dbl_Y - dbl_Y0

        dbl_X = dbl_X0 + dblDX * dblCos - dblDY * dblSin
        dbl_Y = dbl_Y0 + dblDX * dblSin + dblDY * dblCos
    End Sub

End Module
