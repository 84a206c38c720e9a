' Public concrete class over ProgettoBudgetBaseBusiness; the constructor only forwards the
' parameter.
Imports Framework.Business
Public Class ProgettoBudgetBusiness
	Inherits ProgettoBudgetBaseBusiness

#Region " Metodi da personalizzare "
	Public Sub New(ByVal parametro As Parameters.ProgettoBudgetDataSetBaseParameter)
		MyBase.New(parametro)
	End Sub
#End Region
End Class
