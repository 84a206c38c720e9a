' Typed layer over the framework business base for a Festivi dataset. Init puts an empty
' FestiviDataSet into the shared F_Data field, Data and Parameter cast the base fields back, and
' GetDataSetDA passes both fields to FestiviDataSetDA.
Imports Framework.Business
Imports Framework.Parameters
Imports Framework.DataAccess
Imports TorreNex.Data
Imports TorreNex.DataAccess
Imports TorreNex.Parameters

Public MustInherit Class FestiviBaseBusiness
	Inherits Framework.Business.Business
'##Tipizzazione
	Friend Sub New(ByVal Parameter As FestiviDataSetBaseParameter)
		' Friend, so only this assembly, such as FestiviBusiness, can construct it.
		MyBase.New(Parameter)
	End Sub

	Public Overridable Shadows Property Data() As FestiviDataSet
		Get
			' CType throws if F_Data holds another dataset type.
			Return CType(MyBase.F_Data, FestiviDataSet)
		End Get
		Set(ByVal value As FestiviDataSet)
			MyBase.F_Data = value
		End Set
	End Property

	Public Overridable Shadows Property Parameter() As FestiviDataSetBaseParameter
		Get
			Return CType(MyBase.F_Parameter, FestiviDataSetBaseParameter)
		End Get
		Set(ByVal value As FestiviDataSetBaseParameter)
			MyBase.F_Parameter = value
		End Set
	End Property

	Protected Overrides Sub Init()
		MyBase.F_Data = New FestiviDataSet
	End Sub


	Protected Overrides Function GetDataSetDA() As DataSetDataAccess
		Return New FestiviDataSetDA(F_Data, F_Parameter)
	End Function

	' METODI AGGIUNTI AL GENERATO - INIZIO

	' METODI AGGIUNTI AL GENERATO - FINE

End Class
