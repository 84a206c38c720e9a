' Public concrete class over IncassoBaseBusiness; the constructor only forwards the parameter.
Imports Framework.Business
Public Class IncassoBusiness
	Inherits IncassoBaseBusiness

#Region " Metodi da personalizzare "
	Public Sub New(ByVal parametro As Parameters.IncassoDataSetBaseParameter)
		MyBase.New(parametro)
	End Sub
#End Region
End Class
