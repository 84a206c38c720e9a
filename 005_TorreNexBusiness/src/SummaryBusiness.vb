' Adapts SummaryDataSet and SummaryDataSetBaseParameter to the framework business class. The base
' keeps typed access to the inherited F_Data and F_Parameter. Init installs an empty
' SummaryDataSet. GetDataSetDA creates a SummaryDataSetDA from those two fields, and the subclass
' only makes construction public.
Imports Framework.Business
Imports Framework.DataAccess
Imports Framework.Parameters
Imports TorreNex.Parameters
Imports TorreNex.Data
Imports TorreNex.DataAccess

Public MustInherit Class SummaryBaseBusiness
  Inherits Framework.Business.Business

  Friend Sub New(ByVal Parameter As SummaryDataSetBaseParameter)

    MyBase.New(Parameter)

  End Sub
  Public Overridable Shadows Property Data() As SummaryDataSet
    Get
      Return CType(Me.F_Data, SummaryDataSet)
    End Get
    Set(ByVal value As SummaryDataSet)
      Me.F_Data = value
    End Set
  End Property

  Public Overridable Shadows Property Parameter() As SummaryDataSetBaseParameter
    Get
      Return CType(Me.F_Parameter, SummaryDataSetBaseParameter)
    End Get
    Set(ByVal value As SummaryDataSetBaseParameter)
      Me.F_Parameter = value
    End Set
  End Property

  Protected Overrides Sub Init()

    Me.F_Data = New SummaryDataSet

  End Sub

  ''' <summary>
  ''' The returned object is typed as the framework DataSetDataAccess, so callers wanting
  ''' Summary-specific members must cast it to SummaryDataSetDA.
  ''' </summary>
  Protected Overrides Function GetDataSetDA() As DataSetDataAccess

    Return New SummaryDataSetDA(Me.F_Data, Me.F_Parameter)

  End Function

End Class
Public Class SummaryBusiness
  Inherits SummaryBaseBusiness

  Public Sub New(ByVal parametro As SummaryDataSetBaseParameter)

    MyBase.New(parametro)

  End Sub

End Class
