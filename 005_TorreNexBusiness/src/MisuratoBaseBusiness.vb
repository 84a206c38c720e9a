' Typed layer over the framework business base for a Misurato dataset. Init puts an empty
' MisuratoDataSet into the shared F_Data field, Data and Parameter cast the base fields back, and
' GetDataSetDA passes both fields to MisuratoDataSetDA.
Imports Framework.Business
Imports Framework.Parameters
Imports Framework.DataAccess
Imports TorreNex.Data
Imports TorreNex.DataAccess
Imports TorreNex.Parameters

Public MustInherit Class MisuratoBaseBusiness
	Inherits Framework.Business.Business
'##Tipizzazione
	Friend Sub New(ByVal Parameter As MisuratoDataSetBaseParameter)
		' Friend, so only this assembly, such as MisuratoBusiness, can construct it.
		MyBase.New(Parameter)
	End Sub

	Public Overridable Shadows Property Data() As MisuratoDataSet
		Get
			' CType throws if F_Data holds another dataset type.
			Return CType(MyBase.F_Data, MisuratoDataSet)
		End Get
		Set(ByVal value As MisuratoDataSet)
			MyBase.F_Data = value
		End Set
	End Property

	Public Overridable Shadows Property Parameter() As MisuratoDataSetBaseParameter
		Get
			Return CType(MyBase.F_Parameter, MisuratoDataSetBaseParameter)
		End Get
		Set(ByVal value As MisuratoDataSetBaseParameter)
			MyBase.F_Parameter = value
		End Set
	End Property

	Protected Overrides Sub Init()
		MyBase.F_Data = New MisuratoDataSet
	End Sub


	Protected Overrides Function GetDataSetDA() As DataSetDataAccess
		Return New MisuratoDataSetDA(F_Data, F_Parameter)
	End Function

	' METODI AGGIUNTI AL GENERATO - INIZIO

	' METODI AGGIUNTI AL GENERATO - FINE

End Class
