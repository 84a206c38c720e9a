' Typed layer over the framework business base for an Incasso dataset. Init puts an empty
' IncassoDataSet into the shared F_Data field, Data and Parameter cast the base fields back, and
' GetDataSetDA passes both fields to IncassoDataSetDA.
Imports Framework.Business
Imports Framework.Parameters
Imports Framework.DataAccess
Imports TorreNex.Data
Imports TorreNex.DataAccess
Imports TorreNex.Parameters

Public MustInherit Class IncassoBaseBusiness
	Inherits Framework.Business.Business
'##Tipizzazione
	Friend Sub New(ByVal Parameter As IncassoDataSetBaseParameter)
		' Friend, so only this assembly, such as IncassoBusiness, can construct it.
		MyBase.New(Parameter)
	End Sub

	Public Overridable Shadows Property Data() As IncassoDataSet
		Get
			' CType throws if F_Data holds another dataset type.
			Return CType(MyBase.F_Data, IncassoDataSet)
		End Get
		Set(ByVal value As IncassoDataSet)
			MyBase.F_Data = value
		End Set
	End Property

	Public Overridable Shadows Property Parameter() As IncassoDataSetBaseParameter
		Get
			Return CType(MyBase.F_Parameter, IncassoDataSetBaseParameter)
		End Get
		Set(ByVal value As IncassoDataSetBaseParameter)
			MyBase.F_Parameter = value
		End Set
	End Property

	Protected Overrides Sub Init()
		MyBase.F_Data = New IncassoDataSet
	End Sub


	Protected Overrides Function GetDataSetDA() As DataSetDataAccess
		Return New IncassoDataSetDA(F_Data, F_Parameter)
	End Function

	' METODI AGGIUNTI AL GENERATO - INIZIO

	' METODI AGGIUNTI AL GENERATO - FINE

End Class
