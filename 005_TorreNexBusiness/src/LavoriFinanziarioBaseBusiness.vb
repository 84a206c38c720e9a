' Typed layer over the framework business base for a LavoriFinanziario dataset. Init puts an empty
' LavoriFinanziarioDataSet into the shared F_Data field, Data and Parameter cast the base fields
' back, and GetDataSetDA passes both fields to LavoriFinanziarioDataSetDA.
Imports Framework.Business
Imports Framework.Parameters
Imports Framework.DataAccess
Imports TorreNex.Data
Imports TorreNex.DataAccess
Imports TorreNex.Parameters

Public MustInherit Class LavoriFinanziarioBaseBusiness
	Inherits Framework.Business.Business
'##Tipizzazione
	Friend Sub New(ByVal Parameter As LavoriFinanziarioDataSetBaseParameter)
		' The Friend constructor lets only code in this assembly, such as
		' LavoriFinanziarioBusiness, create instances.
		MyBase.New(Parameter)
	End Sub

	Public Overridable Shadows Property Data() As LavoriFinanziarioDataSet
		Get
			' CType throws if F_Data holds another dataset type.
			Return CType(MyBase.F_Data, LavoriFinanziarioDataSet)
		End Get
		Set(ByVal value As LavoriFinanziarioDataSet)
			MyBase.F_Data = value
		End Set
	End Property

	Public Overridable Shadows Property Parameter() As LavoriFinanziarioDataSetBaseParameter
		Get
			Return CType(MyBase.F_Parameter, LavoriFinanziarioDataSetBaseParameter)
		End Get
		Set(ByVal value As LavoriFinanziarioDataSetBaseParameter)
			MyBase.F_Parameter = value
		End Set
	End Property

	Protected Overrides Sub Init()
		MyBase.F_Data = New LavoriFinanziarioDataSet
	End Sub


	Protected Overrides Function GetDataSetDA() As DataSetDataAccess
		Return New LavoriFinanziarioDataSetDA(F_Data, F_Parameter)
	End Function

	' METODI AGGIUNTI AL GENERATO - INIZIO

	' METODI AGGIUNTI AL GENERATO - FINE

End Class
