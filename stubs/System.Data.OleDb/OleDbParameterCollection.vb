' Stand-in for the Access (Jet) engine's OLE DB provider (System.Data.OleDb) over SQLite:
' the parameters of a command, in binding order.
Imports System.Data.Common

Namespace System.Data.OleDb

    ''' <summary>
    ''' A command's parameters. The i-th parameter fills the i-th distinct marker of the text.
    ''' </summary>
    Public NotInheritable Class OleDbParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly _lista As New List(Of OleDbParameter)

        Friend Sub New()
        End Sub

#Region "Membri usati dal codice"
        ''' <summary>
        ''' Nothing and a parameter already held by a collection are added as they are; the real
        ''' OleDbParameterCollection throws ArgumentNullException or ArgumentException for them.
        ''' </summary>
        Public Overloads Function Add(ByVal value As OleDbParameter) As OleDbParameter
            _lista.Add(value)
            Return value
        End Function

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Return Add(New OleDbParameter() With {.ParameterName = parameterName, .Value = value})
        End Function

        Friend ReadOnly Property Elemento(ByVal index As Integer) As OleDbParameter
            Get
                Return _lista(index)
            End Get
        End Property
#End Region

#Region "DbParameterCollection"
        Public Overrides ReadOnly Property Count As Integer
            Get
                Return _lista.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return _lista
            End Get
        End Property

        Public Overrides Function Add(ByVal value As Object) As Integer
            _lista.Add(DirectCast(value, OleDbParameter))
            Return _lista.Count - 1
        End Function

        Public Overrides Sub AddRange(ByVal values As Array)
            For Each p As Object In values
                Add(p)
            Next
        End Sub

        Public Overrides Sub Clear()
            _lista.Clear()
        End Sub

        Public Overrides Function Contains(ByVal value As Object) As Boolean
            Return _lista.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function Contains(ByVal value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
            CType(_lista, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides Function GetEnumerator() As IEnumerator
            Return _lista.GetEnumerator()
        End Function

        Protected Overrides Function GetParameter(ByVal index As Integer) As DbParameter
            Return _lista(index)
        End Function

        ''' <summary>
        ''' An unknown name gives index -1, so this throws ArgumentOutOfRangeException, as do
        ''' RemoveAt and SetParameter by name; the real collection throws IndexOutOfRangeException.
        ''' </summary>
        Protected Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
            Return _lista(IndexOf(parameterName))
        End Function

        Public Overrides Function IndexOf(ByVal value As Object) As Integer
            Return _lista.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function IndexOf(ByVal parameterName As String) As Integer
            Return _lista.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
            _lista.Insert(index, DirectCast(value, OleDbParameter))
        End Sub

        ''' <summary>
        ''' A parameter not in the list is ignored; the real collection throws ArgumentException.
        ''' </summary>
        Public Overrides Sub Remove(ByVal value As Object)
            _lista.Remove(DirectCast(value, OleDbParameter))
        End Sub

        Public Overrides Sub RemoveAt(ByVal index As Integer)
            _lista.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(ByVal parameterName As String)
            _lista.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
            _lista(index) = DirectCast(value, OleDbParameter)
        End Sub

        Protected Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
            _lista(IndexOf(parameterName)) = DirectCast(value, OleDbParameter)
        End Sub
#End Region

    End Class

End Namespace
