' Describes a data set of three tables, Subitem1, Item and Predecessore, as abstract properties
' that return table requests. The one concrete class derives all three from a single Subitem1 id.
' A getter builds a fresh request on every read from the current id, and ToString renders the id
' as one "name: value" line.
Imports Framework.Parameters

''' <summary>
''' Classe base astratta che definisce la struttura del DataSet per la stampa
''' </summary>
Public MustInherit Class Subitem1DataSetBaseParameter
    Inherits DataSetParameter

#Region " Tables Definitions "
    Public MustOverride ReadOnly Property Subitem1() As Subitem1TableBaseParameter
    Public MustOverride ReadOnly Property Item() As ItemTableBaseParameter
    Public MustOverride ReadOnly Property Predecessore() As PredecessoreTableBaseParameter
#End Region

End Class

Public Class Subitem1LoadByIdSubitem1DatasetParameter
    Inherits Subitem1DataSetBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataSet to Load data for Subitem1 by ID Subitem1
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Public constructor, so callers outside the assembly can create the data set even though the
    ''' table requests it builds have Friend constructors.
    ''' </summary>
    Public Sub New(ByVal IDSubitem1 As Integer)
        MyBase.New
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
    ''' A new request is created per read; after IDSubitem1 is set from 3 to 6, later reads carry 6
    ''' while objects already returned keep 3.
    ''' </summary>
    Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            Return New Subitem1LoadByIdSubitem1TableParameter(IDSubitem1)
        End Get
    End Property
    Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            Return New ItemLoadByIDSubitem1TableParameter(IDSubitem1)
        End Get
    End Property
    Overrides ReadOnly Property Predecessore() As PredecessoreTableBaseParameter
        Get
            Return New PredecessoreLoadByIDSubitem1TableParameter(IDSubitem1)
        End Get
    End Property
#End Region

#Region " To String "
    Public Overrides Function ToString() As String
        Dim msg As New System.Text.StringBuilder
        ' With IDSubitem1 = 3 this returns "IDSubitem1: 3" and CR+LF.
        msg.Append("IDSubitem1").Append(": ").Append(IDSubitem1).Append(ControlChars.NewLine)
        Return (msg.ToString())
    End Function
#End Region

End Class
