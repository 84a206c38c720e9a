''' <summary>
''' Returns the given string, or the default only when it is Nothing; an empty string is returned
''' unchanged.
''' </summary>
Public Module ExtensionMethods
    Public Function GetValueOrDefault(ByVal aString As String, ByVal defaultValue As String) As String
        If aString Is Nothing Then
            Return defaultValue
        Else
            Return aString
        End If
    End Function

End Module
