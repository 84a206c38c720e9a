Imports Framework.Parameters

''' <summary>
''' Classe base astratta che definisce la struttura del DataSet per la stampa
''' </summary>
Public MustInherit Class VersioneDataSetBaseParameter
    Inherits DataSetParameter

#Region " Tables Definitions "
    ''' <summary>
    ''' Versione is the only table in this dataset.
    ''' </summary>
    Public MustOverride ReadOnly Property Versione() As VersioneTableBaseParameter
#End Region

End Class

''' <summary>
''' Takes no filter, so the Versione table parameter it returns carries no ID.
''' </summary>
Public Class VersioneLoadDatasetParameter
    Inherits VersioneDataSetBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataSet to Load data for ComboBox Versione
    ' ******************************************************************************

#Region " Constructor "
    Public Sub New
        MyBase.New
    End Sub

#End Region

#Region " Tables Definitions "
    Overrides ReadOnly Property Versione() As VersioneTableBaseParameter
        Get
            Return New VersioneLoadTableParameter
        End Get
    End Property
#End Region

#Region " To String "
    Public Overrides Function ToString() As String
        ' With no filter values there is nothing to append, so the builder stays empty.
        Dim msg As New System.Text.StringBuilder
        Return (msg.ToString())
    End Function
#End Region

End Class
