' Public concrete class over FornitoreBaseBusiness; the constructor only forwards the parameter.
Imports Framework.Business
Public Class FornitoreBusiness
	Inherits FornitoreBaseBusiness

#Region " Metodi da personalizzare "
	Public Sub New(ByVal parametro As Parameters.FornitoreDataSetBaseParameter)
		MyBase.New(parametro)
	End Sub
#End Region
End Class
