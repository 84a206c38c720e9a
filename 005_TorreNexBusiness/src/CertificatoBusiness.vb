' Public concrete class over CertificatoBaseBusiness; the constructor only forwards the parameter.
Imports Framework.Business
Public Class CertificatoBusiness
	Inherits CertificatoBaseBusiness

#Region " Metodi da personalizzare "
	Public Sub New(ByVal parametro As Parameters.CertificatoDataSetBaseParameter)
		MyBase.New(parametro)
	End Sub
#End Region
End Class
