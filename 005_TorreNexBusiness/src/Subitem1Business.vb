' Attaches Subitem1DataSet and Subitem1DataSetBaseParameter to the framework business base. Typed
' properties read and write the inherited F_Data and F_Parameter fields. Init resets the data to
' an empty Subitem1DataSet. GetDataSetDA builds a Subitem1DataSetDA from both fields.
Imports Framework.Business
Imports Framework.DataAccess
Imports Framework.Parameters
Imports TorreNex.Parameters
Imports TorreNex.Data
Imports TorreNex.DataAccess

Public MustInherit Class Subitem1BaseBusiness
  Inherits Framework.Business.Business

  Friend Sub New(ByVal Parameter As Subitem1DataSetBaseParameter)

    MyBase.New(Parameter)

  End Sub
  ''' <summary>
  ''' The getter casts with CType, so it returns Nothing when F_Data is Nothing and throws when
  ''' F_Data holds a different DataSet type.
  ''' </summary>
  Public Overridable Shadows Property Data() As Subitem1DataSet
    Get
      Return CType(Me.F_Data, Subitem1DataSet)
    End Get
    Set(ByVal value As Subitem1DataSet)
      Me.F_Data = value
    End Set
  End Property

  Public Overridable Shadows Property Parameter() As Subitem1DataSetBaseParameter
    Get
      Return CType(Me.F_Parameter, Subitem1DataSetBaseParameter)
    End Get
    Set(ByVal value As Subitem1DataSetBaseParameter)
      Me.F_Parameter = value
    End Set
  End Property

  Protected Overrides Sub Init()

    Me.F_Data = New Subitem1DataSet

  End Sub

  Protected Overrides Function GetDataSetDA() As DataSetDataAccess

    Return New Subitem1DataSetDA(Me.F_Data, Me.F_Parameter)

  End Function

End Class
Public Class Subitem1Business
  Inherits Subitem1BaseBusiness

  Public Sub New(ByVal parametro As Subitem1DataSetBaseParameter)

    MyBase.New(parametro)

  End Sub

End Class
