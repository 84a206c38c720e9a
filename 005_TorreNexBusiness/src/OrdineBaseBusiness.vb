' Typed layer over the framework business base for an Ordine dataset. Init puts an empty
' OrdineDataSet into the shared F_Data field, Data and Parameter cast the base fields back, and
' GetDataSetDA passes both fields to OrdineDataSetDA.
Imports Framework.Business
Imports Framework.Parameters
Imports Framework.DataAccess
Imports TorreNex.Data
Imports TorreNex.DataAccess
Imports TorreNex.Parameters

Public MustInherit Class OrdineBaseBusiness
	Inherits Framework.Business.Business
'##Tipizzazione
	Friend Sub New(ByVal Parameter As OrdineDataSetBaseParameter)
		' Friend, so only this assembly, such as OrdineBusiness, can construct it.
		MyBase.New(Parameter)
	End Sub

	Public Overridable Shadows Property Data() As OrdineDataSet
		Get
			' CType throws if F_Data holds another dataset type.
			Return CType(MyBase.F_Data, OrdineDataSet)
		End Get
		Set(ByVal value As OrdineDataSet)
			MyBase.F_Data = value
		End Set
	End Property

	Public Overridable Shadows Property Parameter() As OrdineDataSetBaseParameter
		Get
			Return CType(MyBase.F_Parameter, OrdineDataSetBaseParameter)
		End Get
		Set(ByVal value As OrdineDataSetBaseParameter)
			MyBase.F_Parameter = value
		End Set
	End Property

	Protected Overrides Sub Init()
		MyBase.F_Data = New OrdineDataSet
	End Sub


	Protected Overrides Function GetDataSetDA() As DataSetDataAccess
		Return New OrdineDataSetDA(F_Data, F_Parameter)
	End Function

	' METODI AGGIUNTI AL GENERATO - INIZIO

	' METODI AGGIUNTI AL GENERATO - FINE

End Class
