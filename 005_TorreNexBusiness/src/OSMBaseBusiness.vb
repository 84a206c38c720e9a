' Typed layer over the framework business base for an OSM dataset. Init puts an empty OSMDataSet
' into the shared F_Data field, Data and Parameter cast the base fields back, and GetDataSetDA
' passes both fields to OSMDataSetDA.
Imports Framework.Business
Imports Framework.Parameters
Imports Framework.DataAccess
Imports TorreNex.Data
Imports TorreNex.DataAccess
Imports TorreNex.Parameters

Public MustInherit Class OSMBaseBusiness
	Inherits Framework.Business.Business
'##Tipizzazione
	Friend Sub New(ByVal Parameter As OSMDataSetBaseParameter)
		' Friend, so only this assembly can construct it.
		MyBase.New(Parameter)
	End Sub

	Public Overridable Shadows Property Data() As OSMDataSet
		Get
			' CType throws if F_Data holds another dataset type.
			Return CType(MyBase.F_Data, OSMDataSet)
		End Get
		Set(ByVal value As OSMDataSet)
			MyBase.F_Data = value
		End Set
	End Property

	Public Overridable Shadows Property Parameter() As OSMDataSetBaseParameter
		Get
			Return CType(MyBase.F_Parameter, OSMDataSetBaseParameter)
		End Get
		Set(ByVal value As OSMDataSetBaseParameter)
			MyBase.F_Parameter = value
		End Set
	End Property

	Protected Overrides Sub Init()
		MyBase.F_Data = New OSMDataSet
	End Sub


	Protected Overrides Function GetDataSetDA() As DataSetDataAccess
		Return New OSMDataSetDA(F_Data, F_Parameter)
	End Function

	' METODI AGGIUNTI AL GENERATO - INIZIO

	' METODI AGGIUNTI AL GENERATO - FINE

End Class
