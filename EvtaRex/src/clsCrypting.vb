''' <summary>
''' Drops characters 6, 12 and 18 of a 23-character key; keys of other lengths return unchanged.
''' </summary>
Public Class clsCrypting
    Public Shared Function RemoveKeyDelimiter(ByVal sKey As String) As String
        If Len(sKey) = 23 Then
            Return Mid(sKey, 1, 5) & Mid(sKey, 7, 5) & Mid(sKey, 13, 5) & Mid(sKey, 19, 5)
        Else
            Return sKey
        End If
    End Function
End Class
