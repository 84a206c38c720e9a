' Public concrete class over ItemBaseBusiness; the constructor only forwards the parameter.
Imports Framework.Business
Public Class ItemBusiness
	Inherits ItemBaseBusiness

#Region " Metodi da personalizzare "
	Public Sub New(ByVal parametro As Parameters.ItemDataSetBaseParameter)
		MyBase.New(parametro)
	End Sub
#End Region
End Class
