' Public concrete class over PredecessoreBaseBusiness; the constructor only forwards the
' parameter.
Imports Framework.Business
Public Class PredecessoreBusiness
	Inherits PredecessoreBaseBusiness

#Region " Metodi da personalizzare "
	Public Sub New(ByVal parametro As Parameters.PredecessoreDataSetBaseParameter)
		MyBase.New(parametro)
	End Sub
#End Region
End Class
