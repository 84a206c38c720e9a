' Describes a data set of four tables, Subitem2, Subitem1, Item and Predecessore, as abstract
' properties returning table requests. The one concrete class builds all four from a single
' Subitem2 id, creating a new request on every property read. Changing IDSubitem2 through its
' setter therefore affects only requests built afterwards. ToString renders the id as a single
' "name: value" line.
Imports Framework.Parameters

''' <summary>
''' Classe base astratta che definisce la struttura del DataSet per la stampa
''' </summary>
Public MustInherit Class Subitem2DataSetBaseParameter
    Inherits DataSetParameter

#Region " Tables Definitions "
    Public MustOverride ReadOnly Property Subitem2() As Subitem2TableBaseParameter
    Public MustOverride ReadOnly Property Subitem1() As Subitem1TableBaseParameter
    Public MustOverride ReadOnly Property Item() As ItemTableBaseParameter
    Public MustOverride ReadOnly Property Predecessore() As PredecessoreTableBaseParameter
#End Region

End Class

Public Class Subitem2LoadByIdSubitem2DatasetParameter
    Inherits Subitem2DataSetBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataSet to Load data for Subitem2 by ID Subitem2
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Public constructor; the id is the only state the data set carries.
    ''' </summary>
    Public Sub New(ByVal IDSubitem2 As Integer)
        MyBase.New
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
    Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return New Subitem2LoadByIdSubitem2TableParameter(IDSubitem2)
        End Get
    End Property
    Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            ' Subitem1 is requested by the Subitem2 id rather than by a Subitem1 id, so with
            ' IDSubitem2 = 8 the Subitem1 request carries 8.
            Return New Subitem1LoadByIdSubitem2TableParameter(IDSubitem2)
        End Get
    End Property
    Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            Return New ItemLoadByIDSubitem2TableParameter(IDSubitem2)
        End Get
    End Property
    Overrides ReadOnly Property Predecessore() As PredecessoreTableBaseParameter
        Get
            Return New PredecessoreLoadByIDSubitem2TableParameter(IDSubitem2)
        End Get
    End Property
#End Region

#Region " To String "
    Public Overrides Function ToString() As String
        Dim msg As New System.Text.StringBuilder
        ' With IDSubitem2 = 8 this returns "IDSubitem2: 8" and CR+LF.
        msg.Append("IDSubitem2").Append(": ").Append(IDSubitem2).Append(ControlChars.NewLine)
        Return (msg.ToString())
    End Function
#End Region

End Class
