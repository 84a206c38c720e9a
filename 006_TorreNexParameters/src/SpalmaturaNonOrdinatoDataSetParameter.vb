' Describes a data set of four tables, Subitem1, Subitem2, NonOrdinato and Item, as abstract
' properties that each return a table request. The two concrete classes build those requests from
' one id. The Subitem1-keyed class passes its IDSubitem1 to three of the tables and returns
' Nothing for Subitem2, while the Subitem2-keyed class passes IDSubitem2 to all four. A getter
' creates a new table request on every read, so changing the id through its setter changes what
' later reads build. ToString renders the id as one "name: value" line.
Imports Framework.Parameters

''' <summary>
''' Classe base astratta che definisce la struttura del DataSet per la stampa
''' </summary>
Public MustInherit Class SpalmaturaNonOrdinatoDataSetBaseParameter
    Inherits DataSetParameter

#Region " Tables Definitions "
    ''' <summary>
    ''' Declared MustOverride so every concrete data set must supply all four table requests; an
    ''' override may return Nothing, as the Subitem1-keyed class does for Subitem2.
    ''' </summary>
    Public MustOverride ReadOnly Property Subitem1() As Subitem1TableBaseParameter
    Public MustOverride ReadOnly Property Subitem2() As Subitem2TableBaseParameter
    Public MustOverride ReadOnly Property NonOrdinato() As NonOrdinatoTableBaseParameter
    Public MustOverride ReadOnly Property Item() As ItemTableBaseParameter
#End Region

End Class

''' <summary>
''' Keyed by a Subitem1 id; unlike the Friend table-parameter constructors, this class has a Public
''' constructor, so code outside the assembly can create it and gets the table requests through its
''' properties.
''' </summary>
Public Class SpalmaturaNonOrdinatoLoadByIDSubitem1DatasetParameter
    Inherits SpalmaturaNonOrdinatoDataSetBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataSet to Load data for Spalmatura non ordinato Standard
    ' ******************************************************************************

#Region " Constructor "
    Public Sub New(ByVal IDSubitem1 As Integer)
        MyBase.New
        ' The id is the only state; with 5, the getters produce Subitem1, NonOrdinato and Item
        ' requests all carrying 5.
        _IDSubitem1 = IDSubitem1
    End Sub

    Private _IDSubitem1 As Integer
    Public Overridable Property IDSubitem1() As Integer
        Get
            Return _IDSubitem1
        End Get
        Set(ByVal Value As Integer)
            _IDSubitem1 = Value
        End Set
    End Property
#End Region

#Region " Tables Definitions "
    ''' <summary>
    ''' Builds a new request on every read, so two reads give two distinct objects holding the
    ''' current IDSubitem1.
    ''' </summary>
    Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            Return New Subitem1LoadByIdSubitem1TableParameter(IDSubitem1)
        End Get
    End Property
    Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            ' No Subitem2 request is defined for this key, so any reader of this property must
            ' handle Nothing.
            Return Nothing
        End Get
    End Property
    Overrides ReadOnly Property NonOrdinato() As NonOrdinatoTableBaseParameter
        Get
            ' The NonOrdinato request is filtered by the same Subitem1 id as the other tables.
            Return New NonOrdinatoLoadByIDSubitem1TableParameter(IDSubitem1)
        End Get
    End Property
    Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            Return New ItemLoadByIDSubitem1TableParameter(IDSubitem1)
        End Get
    End Property
#End Region

#Region " To String "
    Public Overrides Function ToString() As String
        Dim msg As New System.Text.StringBuilder
        ' With IDSubitem1 = 5 this yields "IDSubitem1: 5" followed by CR+LF.
        msg.Append("IDSubitem1").Append(": ").Append(IDSubitem1).Append(ControlChars.NewLine)
        Return (msg.ToString())
    End Function
#End Region

End Class

''' <summary>
''' Keyed by a Subitem2 id; all four table properties return a request, none Nothing.
''' </summary>
Public Class SpalmaturaNonOrdinatoLoadByIDSubitem2DatasetParameter
    Inherits SpalmaturaNonOrdinatoDataSetBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataSet to Load data for Spalmatura non ordinato by Subitem2
    ' ******************************************************************************

#Region " Constructor "
    Public Sub New(ByVal IDSubitem2 As Integer)
        MyBase.New
        ' With 8, the four getters produce Subitem1, Subitem2, NonOrdinato and Item requests all
        ' built with 8.
        _IDSubitem2 = IDSubitem2
    End Sub

    Private _IDSubitem2 As Integer
    Public Overridable Property IDSubitem2() As Integer
        Get
            Return _IDSubitem2
        End Get
        Set(ByVal Value As Integer)
            _IDSubitem2 = Value
        End Set
    End Property
#End Region

#Region " Tables Definitions "
    Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            ' The Subitem1 table is requested through the Subitem2 id, by the variant whose
            ' constructor takes IDSubitem2.
            Return New Subitem1LoadByIdSubitem2TableParameter(IDSubitem2)
        End Get
    End Property
    Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return New Subitem2LoadByIdSubitem2TableParameter(IDSubitem2)
        End Get
    End Property
    Overrides ReadOnly Property NonOrdinato() As NonOrdinatoTableBaseParameter
        Get
            Return New NonOrdinatoLoadByIDSubitem2TableParameter(IDSubitem2)
        End Get
    End Property
    Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            Return New ItemLoadByIDSubitem2TableParameter(IDSubitem2)
        End Get
    End Property
#End Region

#Region " To String "
    Public Overrides Function ToString() As String
        Dim msg As New System.Text.StringBuilder
        ' With IDSubitem2 = 8 this yields "IDSubitem2: 8" followed by CR+LF.
        msg.Append("IDSubitem2").Append(": ").Append(IDSubitem2).Append(ControlChars.NewLine)
        Return (msg.ToString())
    End Function
#End Region

End Class
