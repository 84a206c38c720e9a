' Public concrete class over MisuratoBaseBusiness; the constructor only forwards the parameter.
Imports Framework.Business
Public Class MisuratoBusiness
	Inherits MisuratoBaseBusiness

#Region " Metodi da personalizzare "
	Public Sub New(ByVal parametro As Parameters.MisuratoDataSetBaseParameter)
		MyBase.New(parametro)
	End Sub
#End Region
End Class
