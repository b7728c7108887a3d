Module Angle_Calc

    ''' <summary>
    ''' The angle in degrees of the direction from (x1, y1) to (x2, y2), anticlockwise from +X:
    ''' (0, 0) to (0, 5) gives 90, and (0, 0) to (-3, 0) gives 180.
    ''' </summary>
    Public Function Angle_Mudeg_Radian_Calc(ByVal dbl_X1 As Double, ByVal dbl_Y1 As Double, ByVal dbl_X2 As Double, ByVal dbl_Y2 As Double) As Double
        Return Math.Atan2(dbl_Y2 - dbl_Y1, dbl_X2 - dbl_X1) * 180 / Math.PI
    End Function

End Module
