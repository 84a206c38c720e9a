' Public concrete class over OrdineBaseBusiness; the constructor only forwards the parameter.
Imports Framework.Business
Public Class OrdineBusiness
	Inherits OrdineBaseBusiness

#Region " Metodi da personalizzare "
	Public Sub New(ByVal parametro As Parameters.OrdineDataSetBaseParameter)
		MyBase.New(parametro)
	End Sub
#End Region
End Class
