Module Split2

    ''' <summary>
    ''' Splits on strDelimiter, a run of it counting as one, so no element is empty: "hcc 1  2"
    ''' gives hcc, 1 and 2.
    ''' </summary>
    Public Function SplitSpace(ByVal strBuff As String, ByVal strDelimiter As String) As String()
        Return strBuff.Split(New String() {strDelimiter}, StringSplitOptions.RemoveEmptyEntries)
    End Function

End Module
