' Public concrete class over ProgettoImportExportBaseBusiness; the constructor only forwards the
' parameter to the base.
Imports Framework.Business
Public Class ProgettoImportExportBusiness
	Inherits ProgettoImportExportBaseBusiness

#Region " Metodi da personalizzare "
	Public Sub New(ByVal parametro As Parameters.ProgettoImportExportDataSetBaseParameter)
		MyBase.New(parametro)
	End Sub
#End Region
End Class
