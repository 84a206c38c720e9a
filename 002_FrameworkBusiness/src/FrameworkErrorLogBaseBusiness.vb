' Binds the Business plumbing to the error-log dataset: Init creates an empty
' FrameworkErrorLogDataSet, each Fill or Update gets a new FrameworkErrorLogDataSetDA over it, and
' Data exposes F_Data with the typed cast.
Imports Framework.Parameters
Imports Framework.Data
Imports Framework.DataAccess

Public MustInherit Class FrameworkErrorLogBaseBusiness
    Inherits Business
    ''' <summary>
    ''' Friend, so only code in this assembly can construct it.
    ''' </summary>
    Friend Sub New(ByVal parametro As FrameworkErrorLogDataSetBaseParameter)
        MyBase.New(parametro)
    End Sub

    Public Overridable Property Data() As FrameworkErrorLogDataSet
        Get
            Return CType(F_Data, FrameworkErrorLogDataSet)
        End Get
        Set(ByVal Value As FrameworkErrorLogDataSet)

            F_Data = Value
        End Set
    End Property

    Protected Overrides Sub Init()
        F_Data = New FrameworkErrorLogDataSet
    End Sub
    Protected Overrides Function GetDataSetDA() As DataSetDataAccess
        Return New FrameworkErrorLogDataSetDA(F_Data, F_Parameter)
    End Function


End Class
