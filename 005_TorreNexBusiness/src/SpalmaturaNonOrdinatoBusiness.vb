' Provides the business object for SpalmaturaNonOrdinatoDataSet. The constructor passes the typed
' parameter to the framework base. The Data and Parameter properties cast the shared framework
' fields back to their specific types. Init seeds an empty dataset. GetDataSetDA produces a
' SpalmaturaNonOrdinatoDataSetDA working on those same fields.
Imports Framework.Business
Imports Framework.DataAccess
Imports Framework.Parameters
Imports TorreNex.Parameters
Imports TorreNex.Data
Imports TorreNex.DataAccess

Public MustInherit Class SpalmaturaNonOrdinatoBaseBusiness
  Inherits Framework.Business.Business

  ''' <summary>
  ''' Friend limits derivation to this assembly.
  ''' </summary>
  Friend Sub New(ByVal Parameter As SpalmaturaNonOrdinatoDataSetBaseParameter)

    MyBase.New(Parameter)

  End Sub
  Public Overridable Shadows Property Data() As SpalmaturaNonOrdinatoDataSet
    Get
      Return CType(Me.F_Data, SpalmaturaNonOrdinatoDataSet)
    End Get
    Set(ByVal value As SpalmaturaNonOrdinatoDataSet)
      Me.F_Data = value
    End Set
  End Property

  ''' <summary>
  ''' Setting a new parameter affects only data access objects built afterwards by GetDataSetDA,
  ''' since each one receives F_Parameter when it is constructed.
  ''' </summary>
  Public Overridable Shadows Property Parameter() As SpalmaturaNonOrdinatoDataSetBaseParameter
    Get
      Return CType(Me.F_Parameter, SpalmaturaNonOrdinatoDataSetBaseParameter)
    End Get
    Set(ByVal value As SpalmaturaNonOrdinatoDataSetBaseParameter)
      Me.F_Parameter = value
    End Set
  End Property

  Protected Overrides Sub Init()

    Me.F_Data = New SpalmaturaNonOrdinatoDataSet

  End Sub

  ''' <summary>
  ''' Returns a new data access object on every call rather than caching one.
  ''' </summary>
  Protected Overrides Function GetDataSetDA() As DataSetDataAccess

    Return New SpalmaturaNonOrdinatoDataSetDA(Me.F_Data, Me.F_Parameter)

  End Function

End Class
Public Class SpalmaturaNonOrdinatoBusiness
  Inherits SpalmaturaNonOrdinatoBaseBusiness

  Public Sub New(ByVal parametro As SpalmaturaNonOrdinatoDataSetBaseParameter)

    MyBase.New(parametro)

  End Sub

End Class
