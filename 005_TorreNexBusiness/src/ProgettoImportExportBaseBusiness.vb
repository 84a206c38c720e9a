' Typed layer over the framework business base for a ProgettoImportExport dataset. Init puts an
' empty ProgettoImportExportDataSet into the shared F_Data field, Data and Parameter cast the base
' fields back, and GetDataSetDA passes both fields to ProgettoImportExportDataSetDA.
Imports Framework.Business
Imports Framework.Parameters
Imports Framework.DataAccess
Imports TorreNex.Data
Imports TorreNex.DataAccess
Imports TorreNex.Parameters

Public MustInherit Class ProgettoImportExportBaseBusiness
	Inherits Framework.Business.Business
'##Tipizzazione
	Friend Sub New(ByVal Parameter As ProgettoImportExportDataSetBaseParameter)
		' The Friend constructor lets only code in this assembly, such as
		' ProgettoImportExportBusiness, create instances.
		MyBase.New(Parameter)
	End Sub

	Public Overridable Shadows Property Data() As ProgettoImportExportDataSet
		Get
			' CType throws if F_Data holds another dataset type.
			Return CType(MyBase.F_Data, ProgettoImportExportDataSet)
		End Get
		Set(ByVal value As ProgettoImportExportDataSet)
			MyBase.F_Data = value
		End Set
	End Property

	Public Overridable Shadows Property Parameter() As ProgettoImportExportDataSetBaseParameter
		Get
			Return CType(MyBase.F_Parameter, ProgettoImportExportDataSetBaseParameter)
		End Get
		Set(ByVal value As ProgettoImportExportDataSetBaseParameter)
			MyBase.F_Parameter = value
		End Set
	End Property

	Protected Overrides Sub Init()
		MyBase.F_Data = New ProgettoImportExportDataSet
	End Sub


	Protected Overrides Function GetDataSetDA() As DataSetDataAccess
		Return New ProgettoImportExportDataSetDA(F_Data, F_Parameter)
	End Function

	' METODI AGGIUNTI AL GENERATO - INIZIO

	' METODI AGGIUNTI AL GENERATO - FINE

End Class
