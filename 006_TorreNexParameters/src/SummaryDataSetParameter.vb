' Describes a summary data set of two tables, ViewSummary and ViewDettaglioSummary, as abstract
' properties returning table requests. The concrete class builds both from one project id,
' creating a new request on every read. ToString renders the id as a single "name: value" line.
Imports Framework.Parameters

''' <summary>
''' Classe base astratta che definisce la struttura del DataSet per la stampa
''' </summary>
Public MustInherit Class SummaryDataSetBaseParameter
    Inherits DataSetParameter

#Region " Tables Definitions "
    Public MustOverride ReadOnly Property ViewSummary() As ViewSummaryTableBaseParameter
    Public MustOverride ReadOnly Property ViewDettaglioSummary() As ViewDettaglioSummaryTableBaseParameter
#End Region

End Class

Public Class SummaryLoadByIDProgettoDatasetParameter
    Inherits SummaryDataSetBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataSet to Load data for Summary
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Public constructor taking the project id, which is the data set's only state.
    ''' </summary>
    Public Sub New(ByVal IDProgetto As Integer)
        MyBase.New
        _IDProgetto = IDProgetto
    End Sub

    Private _IDProgetto As Integer
    Public Overridable Property IDProgetto() As Integer
        Get
            Return _IDProgetto
        End Get
        Set(ByVal Value As Integer)
            _IDProgetto = Value
        End Set
    End Property
#End Region

#Region " Tables Definitions "
    Overrides ReadOnly Property ViewSummary() As ViewSummaryTableBaseParameter
        Get
            ' Both views are filtered by the same project id; setting IDProgetto to 12 makes later
            ' reads of either property build requests carrying 12.
            Return New ViewSummaryLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property
    Overrides ReadOnly Property ViewDettaglioSummary() As ViewDettaglioSummaryTableBaseParameter
        Get
            Return New ViewDettaglioSummaryLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property
#End Region

#Region " To String "
    Public Overrides Function ToString() As String
        Dim msg As New System.Text.StringBuilder
        ' With IDProgetto = 12 this returns "IDProgetto: 12" and CR+LF.
        msg.Append("IDProgetto").Append(": ").Append(IDProgetto).Append(ControlChars.NewLine)
        Return (msg.ToString())
    End Function
#End Region

End Class
