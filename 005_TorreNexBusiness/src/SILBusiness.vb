Imports Framework.Business
Imports Framework.DataAccess
Imports Framework.Parameters
Imports TorreNex.Parameters
Imports TorreNex.Data
Imports TorreNex.DataAccess

''' <summary>
''' Binds SILDataSet and SILDataSetBaseParameter to the framework's business base. Construction
''' stores the parameter, and Init swaps in an empty SILDataSet. GetDataSetDA builds a SILDataSetDA
''' over whatever F_Data and F_Parameter hold at call time.
''' </summary>
Public MustInherit Class SILBaseBusiness
  Inherits Framework.Business.Business

  Friend Sub New(ByVal Parameter As SILDataSetBaseParameter)

    MyBase.New(Parameter)

  End Sub
  Public Overridable Shadows Property Data() As SILDataSet
    Get
      Return CType(Me.F_Data, SILDataSet)
    End Get
    Set(ByVal value As SILDataSet)
      Me.F_Data = value
    End Set
  End Property

  Public Overridable Shadows Property Parameter() As SILDataSetBaseParameter
    Get
      Return CType(Me.F_Parameter, SILDataSetBaseParameter)
    End Get
    Set(ByVal value As SILDataSetBaseParameter)
      Me.F_Parameter = value
    End Set
  End Property

  Protected Overrides Sub Init()

    Me.F_Data = New SILDataSet

  End Sub

  ''' <summary>
  ''' A new SILDataSetDA is built on each call, so replacing Data or Parameter beforehand changes
  ''' what it receives.
  ''' </summary>
  Protected Overrides Function GetDataSetDA() As DataSetDataAccess

    Return New SILDataSetDA(Me.F_Data, Me.F_Parameter)

  End Function

End Class
Public Class SILBusiness
  Inherits SILBaseBusiness

  Public Sub New(ByVal parametro As SILDataSetBaseParameter)

    MyBase.New(parametro)

  End Sub

End Class
