' Public concrete class over LavoriFinanziarioBaseBusiness; the constructor only forwards the
' parameter to the base.
Imports Framework.Business
Public Class LavoriFinanziarioBusiness
	Inherits LavoriFinanziarioBaseBusiness

#Region " Metodi da personalizzare "
	Public Sub New(ByVal parametro As Parameters.LavoriFinanziarioDataSetBaseParameter)
		MyBase.New(parametro)
	End Sub
#End Region
End Class
