' Wraps VersioneDataSet in a framework business object, with the usual typed Data and Parameter
' accessors, empty-dataset Init and data access factory. It also adds a single version-update call
' on the concrete class.
Imports Framework.Business
Imports Framework.DataAccess
Imports Framework.Parameters
Imports TorreNex.Parameters
Imports TorreNex.Data
Imports TorreNex.DataAccess

Public MustInherit Class VersioneBaseBusiness
  Inherits Framework.Business.Business

  Friend Sub New(ByVal Parameter As VersioneDataSetBaseParameter)

    MyBase.New(Parameter)

  End Sub
  Public Overridable Shadows Property Data() As VersioneDataSet
    Get
      Return CType(Me.F_Data, VersioneDataSet)
    End Get
    Set(ByVal value As VersioneDataSet)
      Me.F_Data = value
    End Set
  End Property

  Public Overridable Shadows Property Parameter() As VersioneDataSetBaseParameter
    Get
      Return CType(Me.F_Parameter, VersioneDataSetBaseParameter)
    End Get
    Set(ByVal value As VersioneDataSetBaseParameter)
      Me.F_Parameter = value
    End Set
  End Property

  Protected Overrides Sub Init()

    Me.F_Data = New VersioneDataSet

  End Sub

  Protected Overrides Function GetDataSetDA() As DataSetDataAccess

    Return New VersioneDataSetDA(Me.F_Data, Me.F_Parameter)

  End Function

End Class
Public Class VersioneBusiness
  Inherits VersioneBaseBusiness

  Public Sub New(ByVal parametro As VersioneDataSetBaseParameter)

    MyBase.New(parametro)

  End Sub

  ''' <summary>
  ''' Builds a fresh data access object and forwards the argument to its AggiornaVersione, returning
  ''' that method's string. MyBase binds the call to VersioneBaseBusiness.GetDataSetDA even if a
  ''' further subclass overrides it. That method returns a VersioneDataSetDA, so the CType succeeds.
  ''' When the argument is omitted, -1 is passed through unchanged.
  ''' </summary>
  Public Function AggiornaVersione(Optional ByVal NumeroVersioneAttuale As Integer = -1) As String

    Return CType(MyBase.GetDataSetDA, VersioneDataSetDA).AggiornaVersione(NumeroVersioneAttuale)

  End Function

End Class
