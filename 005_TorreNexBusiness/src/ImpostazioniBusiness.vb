' Public concrete class over ImpostazioniBaseBusiness; the constructor only forwards the
' parameter.
Imports Framework.Business
Public Class ImpostazioniBusiness
	Inherits ImpostazioniBaseBusiness

#Region " Metodi da personalizzare "
	Public Sub New(ByVal parametro As Parameters.ImpostazioniDataSetBaseParameter)
		MyBase.New(parametro)
	End Sub
#End Region
End Class
