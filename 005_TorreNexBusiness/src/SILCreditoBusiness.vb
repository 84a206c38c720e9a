' Gives SILCreditoDataSet a typed business object on top of Framework.Business.Business. The
' parameter travels through the Friend constructor to the framework base, and Init replaces F_Data
' with an empty SILCreditoDataSet. GetDataSetDA returns a SILCreditoDataSetDA bound to the current
' dataset and parameter.
Imports Framework.Business
Imports Framework.DataAccess
Imports Framework.Parameters
Imports TorreNex.Parameters
Imports TorreNex.Data
Imports TorreNex.DataAccess

Public MustInherit Class SILCreditoBaseBusiness
  Inherits Framework.Business.Business

  Friend Sub New(ByVal Parameter As SILCreditoDataSetBaseParameter)

    MyBase.New(Parameter)

  End Sub
  Public Overridable Shadows Property Data() As SILCreditoDataSet
    Get
      Return CType(Me.F_Data, SILCreditoDataSet)
    End Get
    Set(ByVal value As SILCreditoDataSet)
      Me.F_Data = value
    End Set
  End Property

  ''' <summary>
  ''' This is a typed view of F_Parameter. Because it Shadows rather than overrides, calls made
  ''' through a Framework.Business.Business reference do not reach it.
  ''' </summary>
  Public Overridable Shadows Property Parameter() As SILCreditoDataSetBaseParameter
    Get
      Return CType(Me.F_Parameter, SILCreditoDataSetBaseParameter)
    End Get
    Set(ByVal value As SILCreditoDataSetBaseParameter)
      Me.F_Parameter = value
    End Set
  End Property

  Protected Overrides Sub Init()

    Me.F_Data = New SILCreditoDataSet

  End Sub

  Protected Overrides Function GetDataSetDA() As DataSetDataAccess

    Return New SILCreditoDataSetDA(Me.F_Data, Me.F_Parameter)

  End Function

End Class
Public Class SILCreditoBusiness
  Inherits SILCreditoBaseBusiness

  Public Sub New(ByVal parametro As SILCreditoDataSetBaseParameter)

    MyBase.New(parametro)

  End Sub

End Class
