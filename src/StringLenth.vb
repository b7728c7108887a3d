Module StringLenth

    ''' <summary>
    ''' The width on paper of strString drawn with character width strWide and spacing strKankaku.
    ''' A character that Shift_JIS stores in two bytes, ± among them, is strWide wide, a one-byte
    ''' character half that, and the spacing stands between each two neighbouring characters.
    ''' </summary>
    Public Function Moji_Wide(ByVal strString As String, ByVal strWide As String, ByVal strKankaku As String) As Double
        Dim dblWide As Double = 0
        Dim intMoji As Integer

        For intMoji = 1 To Len(strString)
            If intMoji > 1 Then
                dblWide += Val(strKankaku)
            End If
            dblWide += Val(strWide) / 2 * System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(Mid(strString, intMoji, 1))
        Next
        Return dblWide
    End Function

End Module
