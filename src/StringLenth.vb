Module StringLenth

    ''' <summary>
    ''' The width on paper of strString drawn with character width strWide and spacing strKankaku.
    ''' A character that Shift_JIS stores in two bytes, ± among them, is strWide wide, a one-byte
    ''' character half that, and the spacing stands between each two neighbouring characters.
    ''' </summary>
    Public Function Moji_Wide(ByVal strString As String, ByVal strWide As String, ByVal strKankaku As String) As Double
        Dim intByteCount As Integer = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(strString)

        Return Val(strWide) / 2 * intByteCount + Val(strKankaku) * Math.Max(Len(strString) - 1, 0)
    End Function

End Module
