''' <summary>
''' Base for OSM dataset parameters. Each subclass answers for both Subitem levels, the OSM table
''' and Item.
''' </summary>
Public MustInherit Class OSMDataSetBaseParameter
    Inherits Framework.Parameters.DataSetParameter

    ''' <summary>
    ''' Subclasses may return Nothing from any of these. Two of the four concrete classes below do
    ''' so for Subitem2, so callers must check each value before use.
    ''' </summary>
    Public MustOverride ReadOnly Property Subitem1() As Subitem1TableBaseParameter
    Public MustOverride ReadOnly Property Subitem2() As Subitem2TableBaseParameter
    Public MustOverride ReadOnly Property OSM() As OSMTableBaseParameter
    Public MustOverride ReadOnly Property Item() As ItemTableBaseParameter

End Class

''' <summary>
''' Keyed by IDSubitem1. Subitem2 returns Nothing, and the other three tables are filtered by
''' IDSubitem1.
''' </summary>
Public Class OSMLoadByIDSubitem1DatasetParameter
    Inherits OSMDataSetBaseParameter

    ''' <summary>
    ''' Holds the key passed to the constructor. Any Int32 is accepted, including zero and negative
    ''' values, because neither the constructor nor the setter checks it.
    ''' </summary>
    Dim _IDSubitem1 As Int32

    ''' <summary>
    ''' Only stores the key. No table parameter is created until one of the table properties is
    ''' read.
    ''' </summary>
    Public Sub New(ByVal IDSubitem1 As Int32)
        _IDSubitem1 = IDSubitem1

    End Sub

    ''' <summary>
    ''' The table properties read this property rather than the field, so an override in a derived
    ''' class changes the key used for Subitem1, OSM and Item together.
    ''' </summary>
    Public Overridable Property IDSubitem1() As Int32
        Get
            Return _IDSubitem1
        End Get
        Set(ByVal Value As Int32)
            _IDSubitem1 = Value
        End Set
    End Property


    Public Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            ' A new object is built from the current key on every read. Two reads therefore give
            ' distinct instances, and setting IDSubitem1 afterwards changes later results.
            Return New Subitem1LoadByIdSubitem1TableParameter(IDSubitem1)
        End Get
    End Property

    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            ' Nothing signals that this dataset supplies no Subitem2 load parameter.
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property OSM() As OSMTableBaseParameter
        Get
            ' Uses the same key as Subitem1 and Item, so the three filtered tables stay consistent
            ' as long as IDSubitem1 is not changed between reads.
            Return New OSMLoadByIDSubitem1TableParameter(IDSubitem1)
        End Get
    End Property

    Public Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            Return New ItemLoadByIDSubitem1TableParameter(IDSubitem1)
        End Get
    End Property


    ''' <summary>
    ''' Writes one line of the form "name: value" ending in vbCrLf. For IDSubitem1 = 42 the result
    ''' is "IDSubitem1: 42" followed by CR LF.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder

        sb.Append("IDSubitem1").Append(": ").Append(IDSubitem1).Append(vbCrLf)

        Return sb.ToString

    End Function

End Class

''' <summary>
''' Keyed by IDSubitem2. All four tables, including Subitem1 and Item, are filtered by that one id.
''' </summary>
Public Class OSMLoadByIDSubitem2DatasetParameter
    Inherits OSMDataSetBaseParameter

    Dim _IDSubitem2 As Int32

    ''' <summary>
    ''' Only stores the key. Every table parameter is built later, on each property read.
    ''' </summary>
    Public Sub New(ByVal IDSubitem2 As Int32)
        _IDSubitem2 = IDSubitem2

    End Sub

    ''' <summary>
    ''' All four table properties read this value, so changing it redirects every table filter at
    ''' once.
    ''' </summary>
    Public Overridable Property IDSubitem2() As Int32
        Get
            Return _IDSubitem2
        End Get
        Set(ByVal Value As Int32)
            _IDSubitem2 = Value
        End Set
    End Property


    Public Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            ' Subitem1 is selected by the IDSubitem2 key, not by a Subitem1 id.
            Return New Subitem1LoadByIdSubitem2TableParameter(IDSubitem2)
        End Get
    End Property

    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            ' Unlike the IDSubitem1 classes, this class supplies Subitem2, keyed by the same id as
            ' the other three tables.
            Return New Subitem2LoadByIdSubitem2TableParameter(IDSubitem2)
        End Get
    End Property

    Public Overrides ReadOnly Property OSM() As OSMTableBaseParameter
        Get
            Return New OSMLoadByIDSubitem2TableParameter(IDSubitem2)
        End Get
    End Property

    Public Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            Return New ItemLoadByIDSubitem2TableParameter(IDSubitem2)
        End Get
    End Property


    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder

        ' For IDSubitem2 = 7 the output is "IDSubitem2: 7" followed by CR LF.
        sb.Append("IDSubitem2").Append(": ").Append(IDSubitem2).Append(vbCrLf)

        Return sb.ToString

    End Function

End Class

''' <summary>
''' Data filters only the OSM table. Subitem1 and Item are loaded by IDSubitem1 alone, and Subitem2
''' returns Nothing.
''' </summary>
Public Class OSMLoadByIDSubitem1AndDataDatasetParameter
    Inherits OSMDataSetBaseParameter

    Dim _IDSubitem1 As Int32
    ''' <summary>
    ''' Date is a value type, so this field is never Nothing. The constructor always sets it from
    ''' its argument.
    ''' </summary>
    Dim _Data As Date

    Public Sub New(ByVal IDSubitem1 As Int32, ByVal Data As Date)
        _IDSubitem1 = IDSubitem1
        _Data = Data

    End Sub

    Public Overridable Property IDSubitem1() As Int32
        Get
            Return _IDSubitem1
        End Get
        Set(ByVal Value As Int32)
            _IDSubitem1 = Value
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


    ''' <summary>
    ''' Ignores Data, so two instances that differ only in Data give Subitem1 filters with equal
    ''' keys.
    ''' </summary>
    Public Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            Return New Subitem1LoadByIdSubitem1TableParameter(IDSubitem1)
        End Get
    End Property

    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property OSM() As OSMTableBaseParameter
        Get
            ' Both values are read at access time, so changing Data after construction changes the
            ' OSM filter.
            Return New OSMLoadByIDSubitem1AndDataTableParameter(IDSubitem1, Data)
        End Get
    End Property

    Public Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            ' Item also ignores Data and depends on IDSubitem1 alone.
            Return New ItemLoadByIDSubitem1TableParameter(IDSubitem1)
        End Get
    End Property


    ''' <summary>
    ''' Emits two vbCrLf-terminated lines in a fixed order, the key first and Data second.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder

        sb.Append("IDSubitem1").Append(": ").Append(IDSubitem1).Append(vbCrLf)
        ' The Date goes through its default ToString, so this text follows the current culture.
        sb.Append("Data").Append(": ").Append(Data).Append(vbCrLf)

        Return sb.ToString

    End Function

End Class

''' <summary>
''' Data filters only the OSM table. Subitem1, Subitem2 and Item are loaded by IDSubitem2 alone.
''' </summary>
Public Class OSMLoadByIDSubitem2AndDataDatasetParameter
    Inherits OSMDataSetBaseParameter

    Dim _IDSubitem2 As Int32
    Dim _Data As Date

    Public Sub New(ByVal IDSubitem2 As Int32, ByVal Data As Date)
        _IDSubitem2 = IDSubitem2
        ' Both values are kept as given. Data takes part only in the OSM filter below.
        _Data = Data

    End Sub

    Public Overridable Property IDSubitem2() As Int32
        Get
            Return _IDSubitem2
        End Get
        Set(ByVal Value As Int32)
            _IDSubitem2 = Value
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


    Public Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            ' Subitem1, Subitem2 and Item use the same IDSubitem2-keyed table parameters as
            ' OSMLoadByIDSubitem2DatasetParameter, so only the OSM table differs between the two
            ' classes.
            Return New Subitem1LoadByIdSubitem2TableParameter(IDSubitem2)
        End Get
    End Property

    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return New Subitem2LoadByIdSubitem2TableParameter(IDSubitem2)
        End Get
    End Property

    Public Overrides ReadOnly Property OSM() As OSMTableBaseParameter
        Get
            ' IDSubitem2 and Data are read at access time, so setting either one after
            ' construction changes the next OSM filter returned.
            Return New OSMLoadByIDSubitem2AndDataTableParameter(IDSubitem2, Data)
        End Get
    End Property

    Public Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            Return New ItemLoadByIDSubitem2TableParameter(IDSubitem2)
        End Get
    End Property


    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder

        sb.Append("IDSubitem2").Append(": ").Append(IDSubitem2).Append(vbCrLf)
        ' The line order matches OSMLoadByIDSubitem1AndDataDatasetParameter, with the key first
        ' and Data second.
        sb.Append("Data").Append(": ").Append(Data).Append(vbCrLf)

        Return sb.ToString

    End Function

End Class
