' Typed layer over the framework business base for a Fornitore dataset. Init puts an empty
' FornitoreDataSet into the shared F_Data field, Data and Parameter cast the base fields back, and
' GetDataSetDA passes both fields to FornitoreDataSetDA.
Imports Framework.Business
Imports Framework.Parameters
Imports Framework.DataAccess
Imports TorreNex.Data
Imports TorreNex.DataAccess
Imports TorreNex.Parameters

Public MustInherit Class FornitoreBaseBusiness
	Inherits Framework.Business.Business
'##Tipizzazione
	Friend Sub New(ByVal Parameter As FornitoreDataSetBaseParameter)
		' Friend, so only this assembly, such as FornitoreBusiness, can construct it.
		MyBase.New(Parameter)
	End Sub

	Public Overridable Shadows Property Data() As FornitoreDataSet
		Get
			' CType throws if F_Data holds another dataset type.
			Return CType(MyBase.F_Data, FornitoreDataSet)
		End Get
		Set(ByVal value As FornitoreDataSet)
			MyBase.F_Data = value
		End Set
	End Property

	Public Overridable Shadows Property Parameter() As FornitoreDataSetBaseParameter
		Get
			Return CType(MyBase.F_Parameter, FornitoreDataSetBaseParameter)
		End Get
		Set(ByVal value As FornitoreDataSetBaseParameter)
			MyBase.F_Parameter = value
		End Set
	End Property

	Protected Overrides Sub Init()
		MyBase.F_Data = New FornitoreDataSet
	End Sub


	Protected Overrides Function GetDataSetDA() As DataSetDataAccess
		Return New FornitoreDataSetDA(F_Data, F_Parameter)
	End Function

	' METODI AGGIUNTI AL GENERATO - INIZIO

	' METODI AGGIUNTI AL GENERATO - FINE

End Class
