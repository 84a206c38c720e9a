' Connects SpalmaturaBudgetDataSet and its parameter type to the framework business layer. The
' abstract base holds the typed Data and Parameter accessors over the framework fields, and Init
' starts from an empty dataset. GetDataSetDA hands both fields to a SpalmaturaBudgetDataSetDA. The
' concrete class exists to expose a public constructor.
Imports Framework.Business
Imports Framework.DataAccess
Imports Framework.Parameters
Imports TorreNex.Parameters
Imports TorreNex.Data
Imports TorreNex.DataAccess

Public MustInherit Class SpalmaturaBudgetBaseBusiness
  Inherits Framework.Business.Business

  Friend Sub New(ByVal Parameter As SpalmaturaBudgetDataSetBaseParameter)

    MyBase.New(Parameter)

  End Sub
  Public Overridable Shadows Property Data() As SpalmaturaBudgetDataSet
    Get
      Return CType(Me.F_Data, SpalmaturaBudgetDataSet)
    End Get
    Set(ByVal value As SpalmaturaBudgetDataSet)
      Me.F_Data = value
    End Set
  End Property

  Public Overridable Shadows Property Parameter() As SpalmaturaBudgetDataSetBaseParameter
    Get
      Return CType(Me.F_Parameter, SpalmaturaBudgetDataSetBaseParameter)
    End Get
    Set(ByVal value As SpalmaturaBudgetDataSetBaseParameter)
      Me.F_Parameter = value
    End Set
  End Property

  ''' <summary>
  ''' Discards any previous contents of F_Data by pointing it at a new, empty
  ''' SpalmaturaBudgetDataSet.
  ''' </summary>
  Protected Overrides Sub Init()

    Me.F_Data = New SpalmaturaBudgetDataSet

  End Sub

  Protected Overrides Function GetDataSetDA() As DataSetDataAccess

    Return New SpalmaturaBudgetDataSetDA(Me.F_Data, Me.F_Parameter)

  End Function

End Class
''' <summary>
''' Public entry point, needed because the base constructor is Friend and cannot be reached from
''' outside this assembly.
''' </summary>
Public Class SpalmaturaBudgetBusiness
  Inherits SpalmaturaBudgetBaseBusiness

  Public Sub New(ByVal parametro As SpalmaturaBudgetDataSetBaseParameter)

    MyBase.New(parametro)

  End Sub

End Class
