' Supplies the data-access object for the framework error-log dataset, which has a single table,
' FrameworkErrorLogTable.
Imports Framework.Data

Public Class FrameworkErrorLogDataSetDA

    Inherits DataSetDataAccess

    ''' <summary>
    ''' The dataset and its parameter are passed straight to the base class.
    ''' </summary>
    Public Sub New(ByVal Data As BaseDataSet, ByVal Parameter As Framework.Parameters.DataSetParameter)
        MyBase.New(Data, Parameter)
    End Sub

    Protected Overrides Sub Init()
        Me.F_DatabaseConnection.ConnectionString = BaseProjectSettings.ConnectionString
    End Sub

    Protected Overrides Function TableDA(ByVal Table As BaseDataTable) As TableDataAccess
        ' Matches the exact type only, so any other table, including a subclass, gets Nothing. A
        ' non-null parameter must be a FrameworkErrorLogDataSetBaseParameter, or the cast fails.
        If Table.GetType Is GetType(Data.FrameworkErrorLogTable) Then
            If Me.F_Parameter Is Nothing Then
                Return New FrameworkErrorLogTableDA(Nothing)
            Else
                Return New FrameworkErrorLogTableDA(DirectCast(Me.F_Parameter, Parameters.FrameworkErrorLogDataSetBaseParameter).FrameworkErrorLog)
            End If
        Else
            Return Nothing
        End If
    End Function

End Class
