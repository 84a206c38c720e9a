' Supplies a typed business wrapper for Subitem2DataSet. Construction forwards the parameter to
' the framework base. The Data and Parameter accessors narrow the inherited fields. Init installs
' an empty Subitem2DataSet, and GetDataSetDA couples the current fields with a Subitem2DataSetDA.
Imports Framework.Business
Imports Framework.DataAccess
Imports Framework.Parameters
Imports TorreNex.Parameters
Imports TorreNex.Data
Imports TorreNex.DataAccess

Public MustInherit Class Subitem2BaseBusiness
  Inherits Framework.Business.Business

  Friend Sub New(ByVal Parameter As Subitem2DataSetBaseParameter)

    MyBase.New(Parameter)

  End Sub
  Public Overridable Shadows Property Data() As Subitem2DataSet
    Get
      Return CType(Me.F_Data, Subitem2DataSet)
    End Get
    Set(ByVal value As Subitem2DataSet)
      Me.F_Data = value
    End Set
  End Property

  Public Overridable Shadows Property Parameter() As Subitem2DataSetBaseParameter
    Get
      Return CType(Me.F_Parameter, Subitem2DataSetBaseParameter)
    End Get
    Set(ByVal value As Subitem2DataSetBaseParameter)
      Me.F_Parameter = value
    End Set
  End Property

  ''' <summary>
  ''' Any rows loaded earlier are dropped here, because F_Data is replaced instead of cleared.
  ''' </summary>
  Protected Overrides Sub Init()

    Me.F_Data = New Subitem2DataSet

  End Sub

  Protected Overrides Function GetDataSetDA() As DataSetDataAccess

    Return New Subitem2DataSetDA(Me.F_Data, Me.F_Parameter)

  End Function

End Class
Public Class Subitem2Business
  Inherits Subitem2BaseBusiness

  Public Sub New(ByVal parametro As Subitem2DataSetBaseParameter)

    MyBase.New(parametro)

  End Sub

End Class
