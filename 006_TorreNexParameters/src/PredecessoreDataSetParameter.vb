''' <summary>
''' Base for dataset parameters with one Predecessore table slot. The concrete class identifies a
''' single link by six ids: IDItem, IDSubitem1 and IDSubitem2 for one side, and the same three
''' suffixed Predecessore for the other. The constructor stores all six. Each read of the
''' Predecessore slot passes them, in the constructor's order, to a new
''' PredecessoreLoadSingoloTableParameter. ToString prints all six keys, one per line.
''' </summary>
Public MustInherit Class PredecessoreDataSetBaseParameter
    Inherits Framework.Parameters.DataSetParameter

    Public MustOverride ReadOnly Property Predecessore() As PredecessoreTableBaseParameter

End Class

Public Class PredecessoreLoadSingoloDatasetParameter
    Inherits PredecessoreDataSetBaseParameter

    ''' <summary>
    ''' The three fields without the Predecessore suffix and the three with it form two parallel
    ''' (item, subitem1, subitem2) triples; only their position in the argument lists tells them
    ''' apart.
    ''' </summary>
    Dim _IDItem As Int32
    Dim _IDSubitem1 As Int32
    Dim _IDSubitem2 As Int32
    Dim _IDItemPredecessore As Int32
    Dim _IDSubitem1Predecessore As Int32
    Dim _IDSubitem2Predecessore As Int32

    ''' <summary>
    ''' All six arguments are Int32 in one flat list, so the compiler cannot catch swapped
    ''' arguments; keep the order item, subitem1, subitem2, then the same three for the predecessor.
    ''' </summary>
    Public Sub New(ByVal IDItem As Int32, ByVal IDSubitem1 As Int32, ByVal IDSubitem2 As Int32, ByVal IDItemPredecessore As Int32, ByVal IDSubitem1Predecessore As Int32, ByVal IDSubitem2Predecessore As Int32)
        _IDItem = IDItem
        _IDSubitem1 = IDSubitem1
        _IDSubitem2 = IDSubitem2
        _IDItemPredecessore = IDItemPredecessore
        _IDSubitem1Predecessore = IDSubitem1Predecessore
        _IDSubitem2Predecessore = IDSubitem2Predecessore

    End Sub


    ''' <summary>
    ''' Each of the six properties is overridable and writable, and the Predecessore getter reads
    ''' the properties rather than the fields, so an override or a later assignment changes the next
    ''' table parameter it builds.
    ''' </summary>
    Public Overridable Property IDItem() As Int32
        Get
            Return _IDItem
        End Get
        Set(ByVal Value As Int32)
            _IDItem = Value
        End Set
    End Property

    Public Overridable Property IDSubitem1() As Int32
        Get
            Return _IDSubitem1
        End Get
        Set(ByVal Value As Int32)
            _IDSubitem1 = Value
        End Set
    End Property

    Public Overridable Property IDSubitem2() As Int32
        Get
            Return _IDSubitem2
        End Get
        Set(ByVal Value As Int32)
            _IDSubitem2 = Value
        End Set
    End Property

    Public Overridable Property IDItemPredecessore() As Int32
        Get
            Return _IDItemPredecessore
        End Get
        Set(ByVal Value As Int32)
            _IDItemPredecessore = Value
        End Set
    End Property

    Public Overridable Property IDSubitem1Predecessore() As Int32
        Get
            Return _IDSubitem1Predecessore
        End Get
        Set(ByVal Value As Int32)
            _IDSubitem1Predecessore = Value
        End Set
    End Property

    Public Overridable Property IDSubitem2Predecessore() As Int32
        Get
            Return _IDSubitem2Predecessore
        End Get
        Set(ByVal Value As Int32)
            _IDSubitem2Predecessore = Value
        End Set
    End Property

    Public Overrides ReadOnly Property Predecessore() As PredecessoreTableBaseParameter
        Get
            ' Forwards the six ids in the same order the constructor receives them; reordering
            ' either list without the other would silently mismatch keys.
            Return New PredecessoreLoadSingoloTableParameter(IDItem, IDSubitem1, IDSubitem2, IDItemPredecessore, IDSubitem1Predecessore, IDSubitem2Predecessore)
        End Get
    End Property

    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder

        ' The lines follow the argument order, so six ids 1 to 6 print as "IDItem: 1" down to
        ' "IDSubitem2Predecessore: 6", one per CRLF-terminated line.
        sb.Append("IDItem").Append(": ").Append(IDItem).Append(vbCrLf)
        sb.Append("IDSubitem1").Append(": ").Append(IDSubitem1).Append(vbCrLf)
        sb.Append("IDSubitem2").Append(": ").Append(IDSubitem2).Append(vbCrLf)
        sb.Append("IDItemPredecessore").Append(": ").Append(IDItemPredecessore).Append(vbCrLf)
        sb.Append("IDSubitem1Predecessore").Append(": ").Append(IDSubitem1Predecessore).Append(vbCrLf)
        sb.Append("IDSubitem2Predecessore").Append(": ").Append(IDSubitem2Predecessore).Append(vbCrLf)

        Return sb.ToString

    End Function

End Class
