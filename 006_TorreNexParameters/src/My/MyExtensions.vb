#If _MyType <> "Empty" Then

Namespace My
    Partial Module MyExtensions
    End Module
End Namespace

#End If
