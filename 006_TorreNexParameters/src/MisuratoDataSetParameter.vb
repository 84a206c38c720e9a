''' <summary>
''' Base for dataset parameters that fill the single Misurato table slot; the one concrete class
''' builds its table parameter from an IDOrdine and a Date, rebuilding it on every read, and prints
''' both keys in ToString.
''' </summary>
Public MustInherit Class MisuratoDataSetBaseParameter
    Inherits Framework.Parameters.DataSetParameter

    Public MustOverride ReadOnly Property Misurato() As MisuratoTableBaseParameter

End Class

Public Class MisuratoLoadByIDOrdineDopoDataDatasetParameter
    Inherits MisuratoDataSetBaseParameter

    Dim _IDOrdine As Int32
    ''' <summary>
    ''' Passed as-is to the table parameter; Date is a value type, so an unset value is
    ''' Date.MinValue, not Nothing.
    ''' </summary>
    Dim _Data As Date

    Public Sub New(ByVal IDOrdine As Int32, ByVal Data As Date)
        _IDOrdine = IDOrdine
        _Data = Data

    End Sub

    Public Overridable Property IDOrdine() As Int32
        Get
            Return _IDOrdine
        End Get
        Set(ByVal Value As Int32)
            _IDOrdine = Value
        End Set
    End Property

    Public Overridable Property Data() As Date
        Get
            Return _Data
        End Get
        Set(ByVal Value As Date)
            _Data = Value
        End Set
    End Property

    Public Overrides ReadOnly Property Misurato() As MisuratoTableBaseParameter
        Get
            ' A new table parameter is built from the current IDOrdine and Data on every read, so
            ' later setter calls change what the next read produces.
            Return New MisuratoLoadByIDOrdineDopoDataTableParameter(IDOrdine, Data)
        End Get
    End Property

    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder

        sb.Append("IDOrdine").Append(": ").Append(IDOrdine).Append(vbCrLf)
        ' StringBuilder has no Date overload, so Append(Object) calls Date.ToString, and the
        ' printed date follows the current culture.
        sb.Append("Data").Append(": ").Append(Data).Append(vbCrLf)

        Return sb.ToString

    End Function

End Class
