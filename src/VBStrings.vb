''' VBでよく使われる文字列関数の実装
Public Class VBStrings
    ''' Left関数
    Public Shared Function Left(ByVal stTarget As String, _
                                                         ByVal iLength As Integer) As String
        ' A count past the end returns the whole string: Left("abc", 5) gives "abc". A negative
        ' count still throws from Substring.
        If iLength > stTarget.Length Then
            Return stTarget
        Else
            Return stTarget.Substring(0, iLength)
        End If
    End Function

    ''' Mid関数1
    Public Shared Function Mid(ByVal stTarget As String, _
                                                         ByVal iStart As Integer) As String
        ' iStart is 1-based like VB's Mid, so Mid("abcdef", 3) gives "cdef". An iStart below 1
        ' throws.
        If iStart > stTarget.Length Then
            Return String.Empty
        Else
            Return stTarget.Substring(iStart - 1)
        End If
    End Function

    ''' Mid関数2
    Public Shared Function Mid(ByVal stTarget As String, _
                                                         ByVal iStart As Integer, _
                                                         ByVal iLength As Integer) As String
        If iStart > stTarget.Length Then
            Return String.Empty
        ElseIf iStart + iLength - 1 > stTarget.Length Then
            Return stTarget.Substring(iStart - 1)
        Else
            Return stTarget.Substring(iStart - 1, iLength)
        End If
    End Function

    ''' Right関数
    Public Shared Function Right(ByVal stTarget As String, _
                                                                      ByVal iLength As Integer) As String
        If iLength > stTarget.Length Then
            Return stTarget
        Else
            ' Right("abcdef", 2) takes Substring(4), giving "ef".
            Return stTarget.Substring(stTarget.Length - iLength)
        End If
    End Function

End Class
